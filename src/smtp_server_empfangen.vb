' Form that starts an SMTP listener and relays server messages into ListBox1 and statistics
' through anzCounterForm. listenerStart builds the listener and a WaitingOfProzess2 whose accept
' loop runs on a background thread. Text can arrive from session threads, so SetText marshals it
' onto the UI thread. closeConn and stopServer both abort that thread and stop the listener.
Imports System.Threading
Imports System.Net.Sockets

Partial Public Class smtp_server_empfangen

    Public Event anzCounterForm(ByVal e As class_statistikSMTP)
    Public Event Base(ByVal e As args)
    Private serverThread As Thread
    Private tcpL As System.Net.Sockets.TcpListener
    Private WP As WaitingOfProzess2

    ''' <summary>
    ''' Listens on the SMTP port of the basic settings on every address; the accept loop of
    ''' WaitingOfProzess2 runs on serverThread.
    ''' </summary>
    Public Sub listenerStart()
        Try
            ' CInt on the TextBox7 text throws for non-numeric input, and the Catch below then
            ' reports the message in the list.
            Me.tcpL = New TcpListener(Net.IPAddress.Any, CInt(emailControll.TextBox7.Text.Trim))
            Me.tcpL.Start()
            ' The container takes the values of the email lists, TextBox2 and the encryption
            ' checkbox as they are at start.
            Me.WP = New WaitingOfProzess2(New container_smtp_server_empfangen(Me.tcpL, emailControll.arrayEmail, emailControll.arrayEmailGesperrt, emailControll.TextBox2.Text.Trim, emailControll.email_crypt_ja.Checked))
            AddHandler Me.WP.WP, AddressOf addText
            AddHandler Me.WP.anzCounterForm, AddressOf AddCounter
            Me.serverThread = New Thread(AddressOf Me.WP.waitingForClient)
            Me.serverThread.IsBackground = True
            Me.serverThread.Start()
            addText(New args("Server gestartet"))
        Catch ex As Exception
            addText(New args("listenerStart " & ex.Message))
        End Try
    End Sub

    Public Sub closeConn()
        Try
            ' This runs first because beendeAlleVerbindungen only closes client sockets while the
            ' accept thread is still alive.
            Me.beendeAlleVerbindungen()
            Me.serverThread.Abort()
            Me.ListBox1.Items.Add("Thread gestoppt")
            Me.tcpL.Stop()
            Me.ListBox1.Items.Add("Server gestoppt")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub beendeAlleVerbindungen()
        If Not IsNothing(Me.serverThread) Then
            If Me.serverThread.IsAlive = True Then
                Me.WP.allConnectClose()
            End If
        End If
    End Sub

    Public Sub stopServer()
        ' Clearing run first means the loop will not continue even if the abort does not end it.
        Me.WP.run = False
        Me.serverThread.Abort()
        addText(New args("Thread gestoppt"))
        Me.tcpL.Stop()
        addText(New args("Server gestoppt"))
    End Sub

    Public Sub AddCounter(ByVal e As class_statistikSMTP)
        RaiseEvent anzCounterForm(e)
    End Sub

    Public Sub addText(ByVal e As args)
        Me.SetText(e.message)
    End Sub

    Delegate Sub SetTextCallback_base(ByVal text_base As String)
    Delegate Sub SetTextCallback_base2(ByVal text_base As String)



    Private Sub SetText(ByVal text_base As String)

        Try
            ' On a worker thread, SetText calls itself through a delegate on the form's thread.
            ' Invoke waits until the item has been added.
            If Me.ListBox1.InvokeRequired Then
                Dim d As New SetTextCallback_base(AddressOf SetText)
                Me.Invoke(d, New Object() {text_base})
            Else
                Me.ListBox1.Items.Add(text_base)
            End If
        Catch ex As Exception
           
        End Try


    End Sub
 

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.listenerStart()
      

    End Sub

    ''' <summary>
    ''' Listening starts as soon as the form is first shown, and Button1 calls the same start
    ''' routine.
    ''' </summary>
    Private Sub smtp_server_empfangen_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.listenerStart()
    End Sub
End Class
