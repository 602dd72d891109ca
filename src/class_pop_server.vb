Imports System.Threading
Imports System.Net.Sockets
Public Class class_pop_server
    Implements System.IDisposable

    Public Delegate Sub BaseEventHandler(ByVal e As args)
    Public Event anzCounterForm(ByVal e As class_statistikPOP3)
    Public Event Base As BaseEventHandler
    Delegate Sub SetTextCallback_base(ByVal [text_base] As [String])
    Dim serverThread As Thread
    Dim tcpL As TcpListener
    Dim WP As WaitingOfProzess

    ''' <summary>
    ''' Listens on the POP3 port of the basic settings on every address; the accept loop of
    ''' WaitingOfProzess runs on serverThread.
    ''' </summary>
    Public Sub listenerStart()
        tcpL = New TcpListener(Net.IPAddress.Any, CInt(emailControll.TextBox8.Text.Trim))
        tcpL.Start()
        WP = New WaitingOfProzess(tcpL, emailControll.TextBox2.Text.Trim)
        AddHandler WP.WP, AddressOf addText
        AddHandler WP.anzCounter, AddressOf addStatistik
        serverThread = New Thread(AddressOf WP.waitingForClient)
        serverThread.IsBackground = True
        serverThread.Start()
        addText(New args("Server gestartet"))
    End Sub

    ''' <summary>
    ''' Client sockets are closed first while the server thread still counts as alive. Aborting the
    ''' thread first would skip that step, because beendeAlleVerbindungen checks IsAlive.
    ''' </summary>
    Public Sub closeConn()

        beendeAlleVerbindungen()

        serverThread.Abort()
        tcpL.Stop()

    End Sub
    Private Sub beendeAlleVerbindungen()
        ' Without a running server thread no socket is closed.
        If Not serverThread Is Nothing Then
            If serverThread.IsAlive Then
                WP.allConnectClose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike closeConn, this leaves client sockets open and reports each step through the Base
    ''' event.
    ''' </summary>
    Public Sub stopServer()
        serverThread.Abort()
        addText(New args("Thread gestoppt"))
        tcpL.Stop()
        addText(New args("Server gestoppt"))
    End Sub

    Public Sub addStatistik(ByVal e As class_statistikPOP3)
        RaiseEvent anzCounterForm(e)
    End Sub
    ''' <summary>
    ''' Raises Base with a new args that carries only the message.
    ''' </summary>
    Public Sub addText(ByVal e As args)
        RaiseEvent Base(New args(e.message))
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
