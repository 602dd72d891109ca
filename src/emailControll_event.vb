' Event handlers of the emailControll form that manage POP3 receiving and SMTP sending. The save
' buttons require all four server, port, login and password fields, store them through zusatzPOP
' or zusatzSMTP, and then call class_zeitplaner.checkOnlinePOP or checkOnlineSMTP. The sync
' buttons, schedule checkboxes, interval fields and both timers trigger that same check. The test
' buttons try a connection through class_zusatz and report the result in German or English
' according to the shared sprache field. Paired "an"/"aus" schedule fields are kept in step, and
' Shown applies the language or first asks for one.
Imports WindowsApplication1.namespaceSICHERUNG
Imports System.Net.Mail
Imports WindowsApplication1.emailinstellung
Imports WindowsApplication1.emailserver.emailcontrollSMTP.sendEmail

Partial Public Class emailControll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Click fires after the box has toggled, so Checked already holds the new state. When
    ''' checkStart returns True the box is forced off and nothing is logged or saved. Otherwise the
    ''' new state is logged and saveGrundeinstellung stores the base settings.
    ''' </summary>
    Private Sub CheckBox_smtp_Click(sender As Object, e As EventArgs) Handles CheckBox_smtp.Click

        If checkStart() = True Then

            Me.CheckBox_smtp.Checked = False
        Else
            Using protokoll As New class_write_protokoll
                protokoll.schreibeProtokoll("SMTP Auto-Start=" + Me.CheckBox_smtp.Checked.ToString + ".")
            End Using
            Using sicherung As New class_speicher_grund
                sicherung.saveGrundeinstellung()
            End Using
        End If

    End Sub

    Private Sub CheckBox_pop_Click(sender As Object, e As EventArgs) Handles CheckBox_pop.Click

        If checkStart() = True Then

            Me.CheckBox_pop.Checked = False
        Else
            Using protokoll As New class_write_protokoll
                protokoll.schreibeProtokoll("POP3 Auto-Start=" + Me.CheckBox_pop.Checked.ToString + ".")
            End Using
            Using sicherung As New class_speicher_grund
                sicherung.saveGrundeinstellung()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' End stops the whole process at once without running further Visual Basic code such as
    ''' FormClosing handlers or Dispose, so a caller never gets control back.
    ''' </summary>
    Public Sub schliesseForm()

        End

    End Sub
    ''' <summary>
    ''' Hides the menu as soon as the pointer leaves it, instead of waiting for a click elsewhere.
    ''' </summary>
    Private Sub ContextMenuStrip1_MouseLeave(sender As Object, e As EventArgs) Handles ContextMenuStrip1.MouseLeave

        ContextMenuStrip1.Visible = False

    End Sub


    ''' <summary>
    ''' Nothing is saved unless checkFormularPop passes. After saving, checkOnlinePOP runs right
    ''' away, exactly as the sync button does.
    ''' </summary>
    Private Sub emailspeicherpop_Click(sender As Object, e As EventArgs) Handles emailspeicherpop.Click
        If checkFormularPop() = False Then
            Dim nachricht As String = "Bitte füllen Sie alle Felder aus."
            ' This parses as (sprache = "english") = True, so English text replaces German only
            ' when sprache is exactly "english"; any other value, including empty, keeps German.
            If sprache = "english" = True Then
                nachricht = "You fill all fields, please."
            End If
            Using Message_dialog As New class_message_dialog
                Message_dialog.achtung(nachricht)
            End Using
        Else
            Using speicherPOP As New zusatzPOP
                speicherPOP.saveFormular()
            End Using
            Using online As New class_zeitplaner
                online.checkOnlinePOP()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' The button stays disabled during the test and is re-enabled on the empty-field, failed and
    ''' successful paths. Exit Sub inside the Using block still disposes testPOP.
    ''' </summary>
    Private Sub emailtestpop_Click(sender As Object, e As EventArgs) Handles emailtestpop.Click
        Dim nachricht As String = ""
        emailtestpop.Enabled = False
        If checkFormularPop() = False Then
            nachricht = "Bitte füllen Sie alle Felder aus."
            If sprache = "english" = True Then
                nachricht = "You fill all fields, please."
            End If
            Using Message_dialog As New class_message_dialog
                Message_dialog.achtung(nachricht)

            End Using
            emailtestpop.Enabled = True
        Else
            Using testPOP As New class_zusatz
                ' Values are trimmed before connecting, and the port is passed as text, so " 110 "
                ' arrives as "110".
                If testPOP.ConnectPOP(emailserverpop.Text.Trim, emailportpop.Text.Trim, emailanmeldenamepop.Text.Trim, emailkennwortpop.Text.Trim) = False Then
                    nachricht = "ACHTUNG! Es konnte keine Verbindung hergestellt werden."
                    If sprache = "english" = True Then
                        nachricht = "ATTENTION! No connection could be made."
                    End If
                    Using Message_dialog As New class_message_dialog
                        Message_dialog.achtung(nachricht)

                    End Using
                    emailtestpop.Enabled = True
                    Exit Sub
                End If
            End Using
            nachricht = "Verbindungstest erfolgreich bestanden."
            If sprache = "english" = True Then
                nachricht = "successfully."
            End If
            Using Message_dialog As New class_message_dialog
                Message_dialog.info(nachricht)
            End Using
            emailtestpop.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Declared without a return type, so it returns an Object holding True or False. The check
    ''' uses untrimmed text, so a field holding only spaces counts as filled even though the test
    ''' trims it to empty.
    ''' </summary>
    Friend Function checkFormularPop()

        If emailserverpop.Text = "" Or emailportpop.Text = "" Or emailanmeldenamepop.Text = "" Or emailkennwortpop.Text = "" Then
            Return False
        Else
            Return True
        End If
    End Function
    Private Sub button_sync_pop_Click(sender As Object, e As EventArgs) Handles button_sync_pop.Click
        Using online As New class_zeitplaner
            online.checkOnlinePOP()
        End Using

    End Sub
    ''' <summary>
    ''' Opens a pop_load_www form held to 20 by 20 pixels. Unlike sync_smtp_www, no start method is
    ''' called on it here; only Visible is set.
    ''' </summary>
    Public Sub sync_pop_www()


        Dim emailempfang As New pop_load_www
        emailempfang.Visible = True
        emailempfang.Width = 20
        emailempfang.Height = 20
        emailempfang.MaximumSize = New Point(20, 20)

    End Sub
    ''' <summary>
    ''' Mirror of emailspeicherpop_Click for SMTP: checkFormularSmtp must pass before zusatzSMTP
    ''' saves, and then checkOnlineSMTP runs.
    ''' </summary>
    Private Sub emailspeichersmtp_Click(sender As Object, e As EventArgs) Handles emailspeichersmtp.Click

        If checkFormularSmtp() = False Then
            Dim nachricht As String = "Bitte füllen Sie alle Felder aus."
            If sprache = "english" = True Then
                nachricht = "You fill all fields, please."
            End If
            Using Message_dialog As New class_message_dialog
                Message_dialog.achtung(nachricht)
            End Using
        Else
            Using speicherSMTP As New zusatzSMTP
                speicherSMTP.saveFormular()
            End Using
            Using online As New class_zeitplaner
                online.checkOnlineSMTP()
            End Using
        End If

    End Sub

    Friend Function checkFormularSmtp()


        ' Same rule as checkFormularPop: all four SMTP fields must be non-empty, and spaces count
        ' as content.
        If emailserversmtp.Text = "" Or emailportsmtp.Text = "" Or emailanmeldenamesmtp.Text = "" Or emailkennwortsmtp.Text = "" Then

            Return False
        Else

            Return True
        End If
    End Function

    ''' <summary>
    ''' Unlike the POP3 test, no field check runs first, so empty fields go straight to ConnectSMTP.
    ''' Any exception skips the messages and only re-enables the button.
    ''' </summary>
    Private Sub emailtestsmtp_Click(sender As Object, e As EventArgs) Handles emailtestsmtp.Click
        Try
            emailtestsmtp.Enabled = False
            Dim nachricht As String = ""
            Using testSMTP As New class_zusatz
                If testSMTP.ConnectSMTP(emailserversmtp.Text.Trim, emailportsmtp.Text.Trim, emailanmeldenamesmtp.Text.Trim, emailkennwortsmtp.Text.Trim) Then
                    nachricht = "Verbindungstest erfolgreich bestanden."
                    If sprache = "english" = True Then
                        nachricht = "successfully."
                    End If
                    Using Message_dialog As New class_message_dialog
                        Message_dialog.info(nachricht)
                    End Using
                Else
                    nachricht = "ACHTUNG! Es konnte keine Verbindung hergestellt werden."
                    If sprache = "english" = True Then
                        nachricht = "ATTENTION! No connection could be made."
                    End If
                    Using Message_dialog As New class_message_dialog
                        Message_dialog.achtung(nachricht)
                    End Using
                End If
            End Using
            emailtestsmtp.Enabled = True
        Catch ex As Exception
            emailtestsmtp.Enabled = True
        End Try


    End Sub

    Private Sub emailsyncsmtp_on_Click(sender As Object, e As EventArgs) Handles emailsyncsmtp_on.Click

        ' A checked box disables the schedule group and an unchecked one enables it. Either way,
        ' checkOnlineSMTP runs afterwards.
        If emailsyncsmtp_on.Checked = True Then
            GroupBox14.Enabled = False
        Else
            GroupBox14.Enabled = True
        End If
        Using online As New class_zeitplaner
            online.checkOnlineSMTP()
        End Using

    End Sub
    Private Sub emailsyncpop_on_Click(sender As Object, e As EventArgs) Handles emailsyncpop_on.Click

        If emailsyncpop_on.Checked = True Then
            GroupBox17.Enabled = False
        Else
            GroupBox17.Enabled = True
        End If
        Using online As New class_zeitplaner
            online.checkOnlinePOP()
        End Using

    End Sub

    Private Sub button_sync_smtp_Click(sender As Object, e As EventArgs) Handles button_sync_smtp.Click

        Using online As New class_zeitplaner

            online.checkOnlineSMTP()
        End Using

    End Sub
    ''' <summary>
    ''' Shows a class_sendSMTP form limited to 20 by 20 pixels and then calls startSendeMail on it,
    ''' so the form is already visible when sending starts.
    ''' </summary>
    Public Sub sync_smtp_www()

        Dim sender As New class_sendSMTP
        sender.Visible = True
        sender.Width = 20
        sender.Height = 20
        sender.MaximumSize = New Point(20, 20)
        sender.startSendeMail()

    End Sub

    ''' <summary>
    ''' Turns the SMTP schedule off. Each assignment can fire that field's TextChanged handler,
    ''' which re-enters this method; the nesting ends because setting a field to the text it already
    ''' has raises no TextChanged. Setting Checked in code raises no Click, so
    ''' emailsyncsmtp_on_Click and its checkOnlineSMTP call do not run from here.
    ''' </summary>
    Private Sub setBoxenSMTPAus()
        Try
            emailsyncsmtp_wtvon.Text = "aus"
            emailsyncsmtp_wtbis.Text = "aus"
            emailsyncsmtp_zeitvon.Text = "aus"
            emailsyncsmtp_zeitbis.Text = "aus"
            GroupBox14.Enabled = False
            emailsyncsmtp_on.Checked = True
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Choosing "an" for the start weekday copies it to the end weekday, whose handler then finds
    ''' nothing to change. "aus" in any of the four fields switches the whole SMTP schedule off.
    ''' </summary>
    Private Sub emailsyncsmtp_wtvon_TextChanged(sender As Object, e As EventArgs) Handles emailsyncsmtp_wtvon.TextChanged

        If emailsyncsmtp_wtvon.Text = "an" Then
            emailsyncsmtp_wtbis.Text = "an"
        End If
        If emailsyncsmtp_wtvon.Text = "aus" Then
            setBoxenSMTPAus()
        End If

    End Sub

    Private Sub emailsyncsmtp_wtbis_TextChanged(sender As Object, e As EventArgs) Handles emailsyncsmtp_wtbis.TextChanged

        If emailsyncsmtp_wtbis.Text = "an" Then
            emailsyncsmtp_wtvon.Text = "an"
        End If
        If emailsyncsmtp_wtbis.Text = "aus" Then
            setBoxenSMTPAus()
        End If

    End Sub

    Private Sub emailsyncsmtp_zeitvon_TextChanged(sender As Object, e As EventArgs) Handles emailsyncsmtp_zeitvon.TextChanged

        If emailsyncsmtp_zeitvon.Text = "an" Then
            emailsyncsmtp_zeitbis.Text = "an"
        End If
        If emailsyncsmtp_zeitvon.Text = "aus" Then
            setBoxenSMTPAus()
        End If

    End Sub

    Private Sub emailsyncsmtp_zeitbis_TextChanged(sender As Object, e As EventArgs) Handles emailsyncsmtp_zeitbis.TextChanged

        If emailsyncsmtp_zeitbis.Text = "an" Then
            emailsyncsmtp_zeitvon.Text = "an"
        End If
        If emailsyncsmtp_zeitbis.Text = "aus" Then
            setBoxenSMTPAus()
        End If

    End Sub
    ''' <summary>
    ''' POP3 counterpart of setBoxenSMTPAus, acting on the emailsyncpop fields, GroupBox17 and
    ''' emailsyncpop_on, with the same re-entry behaviour.
    ''' </summary>
    Private Sub setBoxenPOPAus()
        Try
            emailsyncpop_wtvon.Text = "aus"
            emailsyncpop_wtbis.Text = "aus"
            emailsyncpop_zeitvon.Text = "aus"
            emailsyncpop_zeitbis.Text = "aus"
            GroupBox17.Enabled = False
            emailsyncpop_on.Checked = True
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same pairing rule as the SMTP fields: "aus" turns the POP3 schedule off, and "an" is copied
    ''' to the partner field.
    ''' </summary>
    Private Sub emailsyncpop_wtvon_TextChanged(sender As Object, e As EventArgs) Handles emailsyncpop_wtvon.TextChanged
        If emailsyncpop_wtvon.Text = "aus" Then
            setBoxenPOPAus()
        End If
        If emailsyncpop_wtvon.Text = "an" Then
            emailsyncpop_wtbis.Text = "an"
        End If

    End Sub

    Private Sub emailsyncpop_wtbis_TextChanged(sender As Object, e As EventArgs) Handles emailsyncpop_wtbis.TextChanged


        If emailsyncpop_wtbis.Text = "aus" Then
            setBoxenPOPAus()
        End If
        If emailsyncpop_wtbis.Text = "an" Then
            emailsyncpop_wtvon.Text = "an"
        End If

    End Sub

    Private Sub emailsyncpop_zeitvon_TextChanged(sender As Object, e As EventArgs) Handles emailsyncpop_zeitvon.TextChanged

        If emailsyncpop_zeitvon.Text = "aus" Then
            setBoxenPOPAus()
        End If
        If emailsyncpop_zeitvon.Text = "an" Then
            emailsyncpop_zeitbis.Text = "an"
        End If

    End Sub

    Private Sub emailsyncpop_zeitbis_TextChanged(sender As Object, e As EventArgs) Handles emailsyncpop_zeitbis.TextChanged

        If emailsyncpop_zeitbis.Text = "aus" Then
            setBoxenPOPAus()
        End If
        If emailsyncpop_zeitbis.Text = "an" Then
            emailsyncpop_zeitvon.Text = "an"
        End If

    End Sub

    ''' <summary>
    ''' Each tick runs the POP3 online check; the period comes from setTimerPOP.
    ''' </summary>
    Private Sub timer_hole_www_Tick(sender As Object, e As EventArgs) Handles timer_hole_www.Tick

        Using online As New class_zeitplaner
            online.checkOnlinePOP()
        End Using

    End Sub

    ''' <summary>
    ''' Each tick runs the SMTP online check; the period comes from setTimerSMTP.
    ''' </summary>
    Private Sub timer_sende_www_Tick(sender As Object, e As EventArgs) Handles timer_sende_www.Tick
        Using online As New class_zeitplaner
            online.checkOnlineSMTP()
        End Using

    End Sub
    ''' <summary>
    ''' Reads the field as seconds and sets the millisecond Interval of timer_sende_www, so "30"
    ''' becomes 30000. An empty field returns early, and the timer is only ever switched on here,
    ''' never off.
    ''' </summary>
    Private Sub setTimerSMTP()

        If emailsyncsmtp_interval.Text.Trim = "" Then
            Exit Sub
        End If
        ' Input must be a whole positive number of seconds. Text that is not numeric, 0 or more
        ' than 2147483 seconds leave the timer unchanged.
        Try
            ' CInt rounds fractional text to the nearest whole number, with halves going to even,
            ' so "2.5" gives 2000 ms.
            Me.timer_sende_www.Interval = CInt(emailsyncsmtp_interval.Text.Trim) * 1000
        Catch ex As Exception
            Exit Sub
        End Try

        If Me.timer_sende_www.Enabled = False Then
            Me.timer_sende_www.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Same conversion for timer_hole_www, reading emailsyncpop_inteval: "60" sets 60000 ms. Text
    ''' that is not numeric, 0, negative or above 2147483 seconds throws inside the Try and leaves
    ''' the timer as it was.
    ''' </summary>
    Private Sub setTimerPOP()


        If emailsyncpop_inteval.Text.Trim = "" Then
            Exit Sub
        End If
        Try
            Me.timer_hole_www.Interval = CInt(emailsyncpop_inteval.Text.Trim) * 1000
        Catch ex As Exception
            Exit Sub
        End Try

        If Me.timer_hole_www.Enabled = False Then
            Me.timer_hole_www.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Leaving the field applies the new timer period first, then runs the POP3 online check at
    ''' once.
    ''' </summary>
    Private Sub emailsyncpop_inteval_Leave(sender As Object, e As EventArgs) Handles emailsyncpop_inteval.Leave

        setTimerPOP()
        Using online As New class_zeitplaner
            online.checkOnlinePOP()
        End Using

    End Sub


    Private Sub emailsyncsmtp_interval_Leave(sender As Object, e As EventArgs) Handles emailsyncsmtp_interval.Leave

        setTimerSMTP()
        Using online As New class_zeitplaner
            online.checkOnlineSMTP()
        End Using

    End Sub

    ''' <summary>
    ''' Switches the interface to German. These buttons pass 0 to setGerman and setUK, whereas the
    ''' Shown handler passes 1.
    ''' </summary>
    Private Sub PictureBox15_Click(sender As Object, e As EventArgs) Handles PictureBox15.Click
        Using schrift As New class_schrift_sprachen(Me)
            schrift.setGerman(0)
            schrift.setSprachIcon("german")

        End Using


    End Sub

    Private Sub PictureBox10_Click(sender As Object, e As EventArgs) Handles PictureBox10.Click
        Using schrift As New class_schrift_sprachen(Me)
            schrift.setUK(0)
            schrift.setSprachIcon("english")

        End Using
    End Sub

    Private Sub emailControll_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Me.Label58.Visible = False

            Me.PictureBox15.Cursor = Cursors.Hand
            Me.PictureBox10.Cursor = Cursors.Hand


            ' With no language chosen yet, this form is hidden and a sprache form opens to ask for
            ' one. Otherwise the stored language is applied with argument 1 and its icon is set.
            ' Any exception is shown as its stack trace in a message box.
            If sprache = "" Then
                Me.Visible = False
                Dim spracheTEMP As New sprache
                spracheTEMP.Visible = True

            Else
                Using schrift As New class_schrift_sprachen(Me)

                    If sprache = "english" Then
                        schrift.setUK(1)
                    End If
                    If sprache = "german" Then
                        schrift.setGerman(1)
                    End If
                    schrift.setSprachIcon(Me.sprache)
                End Using

            End If

        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
        End Try

    End Sub

    Public Delegate Sub SetConnectPanel1(counter As class_panel1)
    Public Delegate Sub SetCountConnect(counter As class_statistikPOP3)
    Public Delegate Sub SetCountConnectSMTP(counter As class_statistikSMTP)

End Class
