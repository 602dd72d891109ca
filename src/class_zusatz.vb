Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Talks to an outside mail server line by line: the connection tests of the www-Connect tab, and
''' the login that class_sendSMTP sends through. No answer within five seconds counts as failure.
''' </summary>
Public Class class_zusatz
    Implements IDisposable

    Private client As New TcpClient
    Private leser As IO.StreamReader

    ''' <summary>
    ''' True when the POP3 server greets with +OK and accepts USER and PASS.
    ''' </summary>
    Public Function ConnectPOP(ByVal server, ByVal port, ByVal name, ByVal kennwort) As Boolean
        Try
            verbinde(server, port)
            If antwort().StartsWith("+OK") = False Then Return False
            If befehl("USER " & name).StartsWith("+OK") = False Then Return False
            Dim angemeldet As Boolean = befehl("PASS " & kennwort).StartsWith("+OK")
            befehl("QUIT")
            Return angemeldet
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the SMTP server greets with 220 and answers EHLO with 250, logged in with AUTH
    ''' LOGIN where the server offers it.
    ''' </summary>
    Public Function ConnectSMTP(ByVal server, ByVal port, ByVal name, ByVal kennwort) As Boolean
        Try
            If anmeldenSMTP(server, port, name, kennwort) = False Then Return False
            befehl("QUIT")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function anmeldenSMTP(ByVal server, ByVal port, ByVal name, ByVal kennwort) As Boolean
        verbinde(server, port)
        If antwort().StartsWith("220") = False Then Return False
        Dim ehlo As String = befehl("EHLO " & Net.Dns.GetHostName())
        If ehlo.StartsWith("250") = False Then Return False
        If ehlo.ToUpper.IndexOf("AUTH") > -1 And ehlo.ToUpper.IndexOf("LOGIN") > -1 Then
            If befehl("AUTH LOGIN").StartsWith("334") = False Then Return False
            If befehl(Convert.ToBase64String(Encoding.UTF8.GetBytes(name))).StartsWith("334") = False Then Return False
            If befehl(Convert.ToBase64String(Encoding.UTF8.GetBytes(kennwort))).StartsWith("235") = False Then Return False
        End If
        Return True
    End Function

    Private Sub verbinde(ByVal server, ByVal port)
        If client.ConnectAsync(CStr(server), CInt(port)).Wait(5000) = False Then Throw New TimeoutException()
        client.ReceiveTimeout = 5000
        client.SendTimeout = 5000
        leser = New IO.StreamReader(client.GetStream(), Encoding.UTF8)
    End Sub

    ''' <summary>
    ''' Sends one line and returns the server's answer.
    ''' </summary>
    Public Function befehl(ByVal zeile As String) As String
        Dim daten As Byte() = Encoding.UTF8.GetBytes(zeile & vbCrLf)
        client.GetStream().Write(daten, 0, daten.Length)
        Return antwort()
    End Function

    ''' <summary>
    ''' One answer; SMTP's "250-" lines go on to the line with "250 ".
    ''' </summary>
    Private Function antwort() As String
        Dim zeile As String = leser.ReadLine()
        Dim ganz As String = zeile
        While zeile.Length > 3 AndAlso zeile.Chars(3) = "-"c
            zeile = leser.ReadLine()
            ganz &= vbCrLf & zeile
        End While
        Return ganz
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                client.Close()
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
