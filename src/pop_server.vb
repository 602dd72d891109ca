' Form that starts a class_pop_server listener when it loads, writes that listener's log text into
' ListBox_pop3, and re-raises its statistics as anzCounterForm. Closing the form calls closeConn
' on the same listener. Log text can come from worker threads, so SetText moves itself onto the UI
' thread before it touches the list box.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Net.Sockets
Imports System.Threading

Public Class pop_server

    Public Delegate Sub SetCountConnect(ByVal counter As Integer)

    ''' <summary>
    ''' Matches SetText's signature so SetText can be handed to Invoke.
    ''' </summary>
    Delegate Sub SetTextCallback_base2(ByVal [text_base] As String)


#Region "exchange counter to emailControll"
    Public Event anzCounterForm(ByVal e As class_statistikPOP3)
#End Region

    Private FTPSession As FTPSession
    Private serverThread As Thread
    Private serverListener As TcpListener
    Public serverName As String = ""
    Public pfadMail As String = "D:\mail\"
    Private sPop As class_pop_server



    Private Sub pop_server_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' sPop is only assigned in pop_server_Load, so closing relies on Load having reached that line.
        sPop.closeConn()

    End Sub

    Private Sub pop_server_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Label4.Text = emailControll.TextBox5.Text.Trim
            Label6.Text = emailControll.TextBox8.Text.Trim
            sPop = New class_pop_server
            AddHandler sPop.Base, AddressOf Me.addText
            ' Handlers are attached before listenerStart so that messages raised during startup
            ' reach the list box.
            AddHandler sPop.anzCounterForm, AddressOf AddCounter
            sPop.listenerStart()

        Catch ex As Exception
            ListBox_pop3.Items.Add("Load pop_server " & ex.Message)
        End Try
    End Sub

    Public Sub AddCounter(ByVal e As class_statistikPOP3)

        RaiseEvent anzCounterForm(e)
    End Sub

    Public Sub addText(ByVal e As args)
        SetText(e.message)
    End Sub
    Private Sub SetText(ByVal [text_base] As String)
        Try
            ' True when called off the form's thread; SetText then re-runs itself through Invoke,
            ' which waits for it and takes the Else branch.
            If Me.ListBox_pop3.InvokeRequired Then
                Dim callback As New SetTextCallback_base2(AddressOf SetText)
                Me.Invoke(callback, New Object() {[text_base]})

            Else
                Try
                    ' Text without a colon is marked as the server's, so "ready" is shown as
                    ' "S:ready".
                    If [text_base].IndexOf(":") = -1 Then
                        Me.ListBox_pop3.Items.Add("S:" & [text_base])
                    Else
                        If [text_base].IndexOf(vbCrLf) > -1 Then
                            ' The text before the first colon acts as the sender mark that is
                            ' repeated on every line.
                            Dim signature As String = [text_base].Substring(0, [text_base].IndexOf(":"))
                            Dim Teilstring() As String
                            ' Splitting on CR leaves the LF at the start of each later part, and
                            ' Trim removes it.
                            Teilstring = [text_base].Split(vbCr)
                            Dim letzterString As String
                            For Each line As String In Teilstring

                                letzterString = line

                                ' A line that contains the mark anywhere is kept as it is. For
                                ' "C:USER a" CRLF "PASS b", the entries are "C:USER a" and "C:PASS
                                ' b".
                                If letzterString.Trim.IndexOf(signature) = -1 Then
                                    letzterString = signature & ":" & letzterString.Trim
                                End If
                                Me.ListBox_pop3.Items.Add(letzterString.Trim)
                            Next
                        Else
                            ' Single-line text with a colon is added unchanged.
                            Me.ListBox_pop3.Items.Add([text_base])
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex_ As Exception
        End Try

    End Sub

#Region ": Custom form methods"
    Private Sub ListBox_pop3_Format(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListControlConvertEventArgs) Handles ListBox_pop3.Format

    End Sub
#End Region

End Class
