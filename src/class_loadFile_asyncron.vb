' Reads a whole file into the public buffer LesePuffer with one asynchronous read. start begins
' the read, and Fertig, the callback, completes it, closes the stream and sets checkFertig, which
' tells callers the buffer holds the file.
Imports System.IO

Public Class class_loadFile_asyncron
    Implements System.IDisposable
    Public LesePuffer(100) As Byte
    Dim Fs As FileStream
    Public checkFertig As Boolean = False

    Sub start(ByVal tb As String)
        Dim Ar As IAsyncResult
        Dim LeseLaenge As Integer

        Try
            LeseLaenge = My.Computer.FileSystem.GetFileInfo(tb).Length
            ' An upper bound of LeseLaenge makes LeseLaenge+1 elements, so a 500-byte file gives
            ' 501 bytes, and the last one is never written by the read.
            ReDim Preserve LesePuffer(LeseLaenge)
            Fs = New FileStream(tb, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, LeseLaenge, True)
            Ar = Nothing

            ' No state object is passed; Fertig reaches the stream through the Fs field.
            Fs.BeginRead(LesePuffer, 0, LeseLaenge, AddressOf Me.Fertig, Ar)

        Catch ex As Exception
        End Try

    End Sub

    Sub Fertig(ByVal Ar As IAsyncResult)

        Try
            If Ar.IsCompleted Then
                ' The count of bytes read is discarded, and checkFertig becomes True only if
                ' EndRead does not throw.
                Fs.EndRead(Ar)
                checkFertig = True

            End If
        Catch ex As Exception
        Finally
            ' The stream is closed whether or not the read succeeded.
            Fs.Close()
        End Try

    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Ermitteln Sie, ob Dispose mehrmals aufgerufen wird.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose closes the stream as well.
                If Not Fs Is Nothing Then Fs.Close()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Neuer Code, um ordnungsgemäßes Entsorgen durch „Using“ hinzuzufügen.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Den Bereinigungscode oben in "Dispose(ByVal disposing As Boolean)" einfügen.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
