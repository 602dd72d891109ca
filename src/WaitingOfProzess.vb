' Relays events from per-client POPSession objects to its own subscribers: addText re-raises a
' session's POPS message as WP, and addStatistik passes anzCounter on unchanged. waitingForClient
' records each accepted socket in ccSL so that allConnectClose can later close them all from
' another thread.
Imports System.Net.Sockets
Public Class WaitingOfProzess

    Delegate Sub SetTextCallback_WP(ByVal [text_base] As [String])
    Public Event anzCounter(ByVal e As class_statistikPOP3)
    Public Event WP As WPEventHandler
    Public Delegate Sub WPEventHandler(ByVal e As args)
    Dim pop As POPSession
    Private tcpL As TcpListener
    Private clientSocket As Socket
    Public run As Boolean = True
    Private pfad As String = ""
    Dim cc As POPSession
    Dim ccSL As New SortedList

    Public Sub New(ByVal tcpLI, ByVal pfadI)

        tcpL = tcpLI
        pfad = pfadI
    End Sub
    Public Sub addText(ByVal e As args)
        RaiseEvent WP(New args(e.message))
    End Sub
    Public Sub addStatistik(ByVal e As class_statistikPOP3)
        RaiseEvent anzCounter(e)
    End Sub
    
    ''' <summary>
    ''' Accept loop: one POPSession on a thread of its own per client; a stopped listener ends it.
    ''' </summary>
    Public Sub waitingForClient()
        While run
            Try
                clientSocket = tcpL.AcceptSocket()
                ' The key is the current count, so keys run 0, 1, 2 in accept order; nothing here
                ' removes an entry, so ended sessions stay listed.
                ccSL.Add(ccSL.Count, clientSocket)
                Dim ende As Net.IPEndPoint = clientSocket.RemoteEndPoint
                cc = New POPSession(clientSocket, ende.Address.ToString, ende.Port.ToString, pfad)
                AddHandler cc.POPS, AddressOf addText
                AddHandler cc.anzCounter, AddressOf addStatistik
                ' AddressOf binds the current cc instance, so reassigning cc on the next accept
                ' leaves running sessions alone.
                Dim th As New Threading.Thread(AddressOf cc.startSession)
                th.IsBackground = True
                th.Start()
            Catch ex As Exception
                ' Any exception in this block ends accepting for all later clients, not only a
                ' stopped listener.
                run = False
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Closes each recorded socket but leaves run and the listener alone, so accepting goes on.
    ''' </summary>
    Public Sub allConnectClose()
        Dim x As Socket
        For Each x In ccSL.Values
            x.Close()
        Next
    End Sub
End Class
