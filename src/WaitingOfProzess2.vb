' Accepts SMTP client connections on a listener taken from the shared container and starts one
' SMTPSession per client. Each session's text and statistics events are forwarded outward through
' this class's own WP and anzCounterForm events. Accepted sockets are kept in ccSL so that
' allConnectClose can close them all. Clearing run only ends the loop once a pending accept
' returns.
Imports System.Net.Sockets

Public Class WaitingOfProzess2
    Private pop As WindowsApplication1.SMTPSession
    Private tcpL As TcpListener
    Private clientSocket As Socket
    Private cc As SMTPSession
    Private ccSL As New SortedList
    Public run As Boolean = True

    Private _e As container_smtp_server_empfangen

    Public Sub New(ByVal e As WindowsApplication1.container_smtp_server_empfangen)
        Me.tcpL = e.tcpL
        Me._e = e
    End Sub

    Public Event WP(ByVal e As args)

    Public Sub addText(ByVal e As args)
        RaiseEvent WP(New args(e.message))
    End Sub
    Public Event anzCounterForm(ByVal e As class_statistikSMTP)
    Public Sub AddCounter(ByVal e As class_statistikSMTP)

        RaiseEvent anzCounterForm(e)
    End Sub

    ''' <summary>
    ''' Accept loop: one SMTPSession on a thread of its own per client; a stopped listener ends it.
    ''' </summary>
    Public Sub waitingForClient()
        While run
            Try
                Me.clientSocket = Me.tcpL.AcceptSocket()
                ' The key is the count before the add, so sockets get keys 0, 1, 2 and so on;
                ' nothing here removes an entry.
                Me.ccSL.Add(Me.ccSL.Count, Me.clientSocket)
                ' The cc field is overwritten on each connection, and both handlers attach to the
                ' new session.
                Me.cc = New SMTPSession(New container_smtp_server_empfangen(Me.clientSocket), Me._e)
                AddHandler Me.cc.POPS, AddressOf addText
                AddHandler Me.cc.anzStatistikSMTP, AddressOf AddCounter
                Dim th As New Threading.Thread(AddressOf Me.cc.startSession)
                th.IsBackground = True
                th.Start()
            Catch ex As Exception
                ' Any exception ends the loop, including the one AcceptSocket throws when the
                ' listener is stopped.
                run = False
            End Try
        End While
    End Sub

    Public Sub allConnectClose()
        For Each sock As Socket In Me.ccSL.Values
            sock.Close()
        Next
    End Sub
    Public Delegate Sub SetTextCallback_WP(ByVal text_base As String)

End Class
