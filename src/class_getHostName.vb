Imports System.Net
Public Class class_getHostName
    Implements System.IDisposable
    Dim ip As String
    Dim hostName As String
    Public Sub New(ByVal ipI)
        ip = ipI
    End Sub
    ''' <summary>
    ''' Reverse DNS lookup of ip. If ip does not parse or the lookup fails, ip itself is returned,
    ''' so the caller always gets a string to show.
    ''' </summary>
    Public Function getHostNameUP()

        Try
            Dim hostEntry As IPHostEntry
            Dim ipAddress As IPAddress = IPAddress.Parse(ip)
            hostEntry = Dns.GetHostEntry(ipAddress)
            hostName = hostEntry.HostName
            Return hostName
        Catch ex As Exception
            Return ip
        End Try

    End Function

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
