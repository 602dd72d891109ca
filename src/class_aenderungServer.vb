Public Class class_aenderungServer
    Implements IDisposable

    Private ip As String
    Private newName As String
    Sub New(ByVal ipI As Object)
        disposedValue = False
        ip = ipI
    End Sub
    Public Sub aenderungServer()
        Try
            Using host As New class_getHostName(ip)
                newName = host.getHostNameUP
            End Using
            ' das event auslösen wenn geänderte ip erfolgreich war
            RaiseEvent anzPanel1(New class_panel1(newName))
        Catch ex As Exception

        End Try
    End Sub
    Event anzPanel1(ByVal e As class_panel1)

#Region "IDisposable Support"
    Private disposedValue As Boolean ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Modell richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
