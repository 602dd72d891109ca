Imports System.IO
Public Class class_FileDialog
    Implements System.IDisposable

    ''' <summary>
    ''' Puts the full path of the chosen file into the text box, and Cancel leaves the text
    ''' unchanged. Unlike the folder picker, no path is refused and the old text is not used as a
    ''' start.
    ''' </summary>
    Public Sub holePfad(ByVal tb As TextBox)
        Dim openFile As New OpenFileDialog()

        Dim returnValue As DialogResult = openFile.ShowDialog()
        If (returnValue = DialogResult.OK) Then
            Dim selectpath As String
            selectpath = openFile.FileName
            Try
                tb.Text = selectpath
            Catch ex As Exception
                MessageBox.Show("An error occurred while attempting to load the file. The error is:" _
                 + Environment.NewLine + ex.ToString() + Environment.NewLine)
                ' Continue execution in a known state
            End Try
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Ermitteln Sie, ob Dispose mehrmals aufgerufen wird.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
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
