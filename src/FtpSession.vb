' Accepts TCP connections in an endless loop on a listener taken from the constructor arguments.
' Each accepted socket is wrapped in a class_Client_popup, which runs ProcessRequest on its own
' new thread. Messages and POP3 statistics raised by each client are passed on as this class's own
' anzFolge2 and anzCounter events. Any exception in the loop is reported through anzFolge2 with
' its stack trace, and then the loop stops.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class FTPSession
#Region "exchange counter to emailControll"
    Public Event anzCounter(ByVal e As class_statistikPOP3)
#End Region

    Private run As Boolean = True
    Public Event anzFolge2(ByVal e As class_MeineArgs_base2)


    'server variables
    Private serverListener As TcpListener
    Private clientSocket As Socket
    Private _args As class_uebergabeArgs

    'client variables
    Private clientIP As String = Nothing


    ''' <summary>
    ''' Clients keyed by arrival order; nothing in this class removes entries, so keys run 0, 1, 2,
    ''' and the third client gets key 2.
    ''' </summary>
    Private arrayClient As New System.Collections.SortedList

    Sub New(ByVal args As class_uebergabeArgs)

        _args = args
        serverListener = args.tcpListener

    End Sub
    'public methods

    Public Sub ProcessThread()

        While (run)
            Try

                ' Blocks until a client connects; the field is overwritten each time, so each
                ' client object holds its own socket.
                clientSocket = serverListener.AcceptSocket()
                Dim eindex As Integer = arrayClient.Count

                Dim remoteEndPoint As IPEndPoint = clientSocket.RemoteEndPoint()
                Dim client As New class_Client_popup(eindex, clientSocket, remoteEndPoint.Address.ToString, remoteEndPoint.Port, _args)
                arrayClient.Add(eindex, client)


                ' Handlers are attached before the thread starts, so messages raised at the start
                ' of ProcessRequest are already forwarded.
                AddHandler client.anzFolge, AddressOf addText3
                AddHandler client.anzStatistikPOP3, AddressOf addStatistik

                RaiseEvent anzFolge2(New class_MeineArgs_base2("Client: " & remoteEndPoint.Address.ToString & ":" & remoteEndPoint.Port.ToString))
                Dim clientThread As New Thread(AddressOf client.ProcessRequest)
                clientThread.Start()


                ' Reported to the log, not in a modal box, so the next client is accepted at once.
                RaiseEvent anzFolge2(New class_MeineArgs_base2("Client: " & remoteEndPoint.Address.ToString))


            Catch ex As Exception
                RaiseEvent anzFolge2(New class_MeineArgs_base2(ex.StackTrace.ToString))
                ' Any failure, including the listener being stopped, ends the loop for good;
                ' ProcessThread then returns.
                run = False
            End Try
        End While
    End Sub
    Public Sub addStatistik(ByVal e As class_statistikPOP3)
        RaiseEvent anzCounter(e)
    End Sub
    Public Sub addText3(ByVal e As class_MeineArgs_base_popup)
        RaiseEvent anzFolge2(New class_MeineArgs_base2(e.meldung))
    End Sub
End Class
