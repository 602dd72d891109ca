' Runs the control window of a mail server: an address book grid (DGV), a grid of blocked
' addresses, per-pair statistics grids for SMTP and POP3, and switches that start and stop the two
' server forms. Loading happens in two stages, emailControll_Load and then ladenZwei, and the
' second stage waits for the Login form when an admin password is stored. The server forms raise
' anzCounterForm from their own threads, and the Set... methods move each event onto the window's
' thread with Invoke before they touch grids or labels. Edits to the address book are stored
' through class_adressbuch.saveAdressBuch, and setting changes through
' class_speicher_grund.saveGrundeinstellung. Several of these changes only announce that they take
' effect after a restart.
Partial Public Class emailControll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column and row of the cell that last entered edit mode, set by DGV_CellBeginEdit.
    ''' DGV_EditingControlShowing reads only the column, to decide whether typed text is masked.
    ''' </summary>
    Dim aktuelleCelle As Integer
    Dim aktuelleRows As Integer
    ''' <summary>
    ''' Address and blocked lists, keyed by the email address.
    ''' </summary>
    Public arrayEmail As SortedList
    ''' <summary>
    ''' Both lists are created anew in emailControll_Load, so they are Nothing until the form has
    ''' loaded. DGV_CellClick removes a deleted row's address from both of them.
    ''' </summary>
    Public arrayEmailGesperrt As SortedList
    ''' <summary>
    ''' Row number of the address book to address, filled by loadAdressBuch.
    ''' </summary>
    Public arrayRowsToEmail As New SortedList
    ''' <summary>
    ''' Settings files of the www-Connect POP and SMTP accounts.
    ''' </summary>
    Public savePfadWWWServerPop As String = "ixriro_email_www_pop.ini"
    Public savePfadWWWServerSmtp As String = "ixriro_email_www_smtp.ini"
    ''' <summary>
    ''' Whether each server form is currently running. The picture box click handlers read these
    ''' flags to choose between start and stop, then flip them.
    ''' </summary>
    Public actionSMTP As Boolean
    Public actionPOP As Boolean
    ''' <summary>
    ''' The live server forms. Each is Nothing while its server is stopped and is replaced by a new
    ''' instance at every start.
    ''' </summary>
    Dim pop3Thread As pop_server
    Dim smtpThread As smtp_server_empfangen
    ''' <summary>
    ''' Compared with "english" to pick texts, and German is used otherwise. Button6_Click also
    ''' tests for "german", and any other value shows no confirmation there.
    ''' </summary>
    Public sprache As String

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DGV As System.Windows.Forms.DataGridView
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox


#Region "Statistik"
    ''' <summary>
    ''' Handler attached to and detached from the SMTP form's anzCounterForm in PictureBox11_Click.
    ''' It only forwards, and SetStatistikSMTP does the thread switch.
    ''' </summary>
    Public Sub AddStatistikSMTP(ByVal e As class_statistikSMTP)
        SetStatistikSMTP(e)
    End Sub
    ''' <summary>
    ''' Counts each "start" event in DGV_smtp, with one row per sender and recipient pair, and adds
    ''' it to the running total in Label13.
    ''' </summary>
    Public Sub SetStatistikSMTP(ByVal counter As class_statistikSMTP)
        Try
            ' Events arrive on the server's thread. Invoke runs this same method synchronously on
            ' the window's thread with the same argument, where InvokeRequired is False and the
            ' else branch does the work.
            If Me.InvokeRequired Then
                Dim d As New SetCountConnectSMTP(AddressOf SetStatistikSMTP)
                Me.Invoke(d, New Object() {counter})
            Else
                ' Events whose aktion is anything other than "start" change nothing.
                If counter.aktion = "start" Then
                    Using neu = New class_write_protokoll()
                        neu.schreibeProtokoll("SMTP-Meldung " & counter.emailVon & "/" & counter.emailAn)
                    End Using
                    Dim neueZeile As Boolean = True
                    ' The scan goes through every row and does not stop at a match. A matching
                    ' pair raises column 2 by one as text, so "4" becomes "5".
                    For x As Integer = 0 To DGV_smtp.RowCount - 1
                        If DGV_smtp.Item(0, x).Value = counter.emailVon And DGV_smtp.Item(1, x).Value = counter.emailAn Then
                            neueZeile = False
                            DGV_smtp.Item(2, x).Value = (CInt(DGV_smtp.Item(2, x).Value) + 1).ToString
                        End If
                    Next
                    ' No row matched the pair, so a new row is appended and its count starts at
                    ' "1".
                    If neueZeile = True Then
                        DGV_smtp.Rows.Add()
                        Dim counterDGV As Integer = DGV_smtp.RowCount - 1
                        DGV_smtp.Item(0, counterDGV).Value = counter.emailVon
                        DGV_smtp.Item(1, counterDGV).Value = counter.emailAn
                        DGV_smtp.Item(2, counterDGV).Value = "1"
                    End If
                    ' Grows by one for each start event, whether or not a row was added. CInt
                    ' needs Label13 to hold an integer text, and otherwise the Catch ends the call
                    ' after the grid has already changed.
                    Label13.Text = (CInt(Label13.Text) + 1).ToString
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handler attached to the POP3 server's anzCounterForm event, the twin of AddStatistikSMTP.
    ''' </summary>
    Public Sub AddStatistikPOP3(ByVal e As class_statistikPOP3)
        SetStatistikPOP3(e)
    End Sub
    ''' <summary>
    ''' Counts each "start" event in DGV_pop, one row per IP and user, and in the total Label12.
    ''' </summary>
    Public Sub SetStatistikPOP3(ByVal counter As class_statistikPOP3)
        Try
            ' Uses the same hand-off to the window's thread as SetStatistikSMTP, through the
            ' SetCountConnect delegate.
            If Me.InvokeRequired Then
                Dim d As New SetCountConnect(AddressOf SetStatistikPOP3)
                Me.Invoke(d, New Object() {counter})
            Else
                If counter.aktion = "start" Then
                    Using neu = New class_write_protokoll()
                        neu.schreibeProtokoll("POP-Meldung " & counter.ip & "/" & counter.email)
                    End Using
                    Dim neueZeile As Boolean = True
                    ' Rows are matched on IP in column 0 and user in column 1. Repeated logins
                    ' from the same pair only raise the count in column 2.
                    For x As Integer = 0 To DGV_pop.RowCount - 1
                        If DGV_pop.Item(0, x).Value = counter.ip And DGV_pop.Item(1, x).Value = counter.email Then
                            neueZeile = False
                            DGV_pop.Item(2, x).Value = (CInt(DGV_pop.Item(2, x).Value) + 1).ToString
                        End If
                    Next
                    If neueZeile = True Then
                        DGV_pop.Rows.Add()
                        Dim counterDGV As Integer = DGV_pop.RowCount - 1
                        DGV_pop.Item(0, counterDGV).Value = counter.ip
                        DGV_pop.Item(1, counterDGV).Value = counter.email
                        DGV_pop.Item(2, counterDGV).Value = "1"
                    End If
                    ' The total rises once per start event, independent of the per-row counts.
                    Label12.Text = (CInt(Label12.Text) + 1).ToString
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Adding an address book row needs the domain in TextBox6 and both storage paths. Each missing
    ''' prerequisite sends the user back to the first tab instead.
    ''' </summary>
    Private Sub ts_neu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_neu.Click
        Try
            If TextBox6.Text = "" Then
                Using neu = New class_message_dialog
                    neu.achtung("Wählen Sie bitte zuerst die IP und Domain aus.")
                End Using
                TabControl1.SelectedIndex = 0
                TextBox6.Focus()
            Else
                ' TextBox2 is the root that user folders and password files are built under (see
                ' DGV_CellClick and DGV_CellEndEdit). TextBox3 must also be set, and it enables
                ' the protocol view.
                If TextBox2.Text = "" Or TextBox3.Text = "" Then
                    Using neu = New class_message_dialog
                        neu.achtung("Bitte geben Sie erst die Pfade der Mail- und Protokollspeicherung an.")
                    End Using
                    TabControl1.SelectedIndex = 0
                Else
                    Using neu = New class_adressbuch
                        neu.addRows()
                    End Using
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the editing control appears, so DGV_EditingControlShowing can tell which column
    ''' is being edited.
    ''' </summary>
    Private Sub DGV_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DGV.CellBeginEdit
        aktuelleCelle = e.ColumnIndex
        aktuelleRows = e.RowIndex
    End Sub

    ''' <summary>
    ''' Clicks dispatch by column. Column 8 deletes the row, column 5 only shows a hint, column 6 is
    ''' refused while the row has no address, and column 7 calls userAnlegen for the name in column
    ''' 4.
    ''' </summary>
    Private Sub DGV_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellClick
        Try
            ' Header clicks report row -1, and every Item lookup below would fail on that index.
            If e.RowIndex = -1 Then
                Exit Sub
            End If
            If e.ColumnIndex = 8 Then
                ' Column 5 holds the full address, and column 4 holds the user name that names the
                ' folder under TextBox2.
                Dim alias_Email As String = "Wollen Sie den Eintrag mit der Email '" & Me.DGV.Item(5, e.RowIndex).Value & "'" & vbNewLine & " mit allen Emails wirklich löschen?"
                If Me.sprache = "english" Then
                    alias_Email = "Do you want the entry with the email '" & Me.DGV.Item(5, e.RowIndex).Value & "'?" & vbNewLine & "Really delete all emails with?"
                End If
                Dim antwort As Integer
                Using neu = New class_message_dialog
                    antwort = neu.frage_ja_nein(alias_Email)
                End Using
                ' Only vbNo aborts, and any other answer goes on with the deletion.
                If antwort = vbNo Then
                    Exit Sub
                End If
                Try
                    Using neu = New class_write_protokoll
                        neu.schreibeProtokoll("User " & Me.DGV.Item(4, e.RowIndex).Value & " gelöscht.")
                    End Using
                    ' The user's folder under the mail root is deleted recursively, together with
                    ' its stored mails. The non-empty name check matters because an empty name
                    ' would point the path at the root itself.
                    Dim path As New IO.DirectoryInfo(TextBox2.Text & "\" & Me.DGV.Item(4, e.RowIndex).Value)
                    If path.Exists = True And CStr(Me.DGV.Item(4, e.RowIndex).Value) <> "" Then path.Delete(True)
                    ' Appending "" turns a Nothing cell value into an empty string before the list
                    ' lookups.
                    Dim eMail As String = Me.DGV.Item(5, e.RowIndex).Value & ""
                    ' Both lists are keyed by the address from column 5, so entries are removed
                    ' by that value.
                    If arrayEmailGesperrt.Contains(eMail) Then arrayEmailGesperrt.Remove(eMail)
                    If arrayEmail.Contains(eMail) Then arrayEmail.Remove(eMail)
                    ' The combo and the blocked grid are refreshed after the lists change, and
                    ' only then is the row removed from DGV.
                    Using neu = New class_ueberwachung
                        neu.erstelleEmailCombo()
                        neu.schreibeDGVGesperrt()
                        neu.loescheEintragAusDGV(DGV, e.RowIndex)
                    End Using
                    ' Column 0 is a running number, so rows are renumbered 1..n after a deletion.
                    ' Deleting row 2 of 4 leaves 1, 2, 3.
                    For index As Integer = 0 To Me.DGV.RowCount - 1
                        Me.DGV.Item(0, index).Value = (index + 1).ToString
                    Next
                    ' Saved after renumbering, so the stored book matches the grid as shown.
                    Using neu = New class_adressbuch
                        neu.saveAdressBuch()
                    End Using
                Catch ex As Exception
                    ' Unlike the rest of this handler, a failure during deletion is shown to the
                    ' user, with its stack trace.
                    MsgBox(ex.StackTrace.ToString)
                End Try
            End If
            If e.ColumnIndex = 5 Then
                Dim Info As String = "Bitte Änderungen im Feld 'Alias' durchführen."
                If Me.sprache = "english" Then
                    Info = "You change entry over the field 'alias'."
                End If
                Using neu = New class_message_dialog()
                    neu.info(Info)
                End Using
            End If
            ' Column 6 is the password. Without an address in column 5, the click only shows the
            ' hint and returns.
            If e.ColumnIndex = 6 Then
                If Me.DGV.Item(5, e.RowIndex).Value = "" Then
                    Dim info As String = "Legen Sie bitte erst die Email an."
                    If Me.sprache = "english" Then
                        info = "You create first a emailaddress, please."
                    End If
                    Using neu = New class_message_dialog
                        neu.info(info)
                    End Using
                    Exit Sub
                End If
            End If
            If e.ColumnIndex = 7 Then
                Using neu = New class_adressbuch
                    ' A False result from userAnlegen skips the restart notice.
                    If neu.userAnlegen(Me.DGV.Item(4, e.RowIndex).Value, e.RowIndex) = False Then
                        Exit Sub
                    End If
                End Using
                Dim info As String = "Diese Eintragungen werden erst nach einen Neustart wirksam."
                If Me.sprache = "english" Then
                    info = "These entries are only effective after a reboot."
                End If
                Using neu = New class_message_dialog
                    neu.info(info)
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every finished edit on a row with a user name saves the book, and columns 4 and 6 add their
    ''' own steps.
    ''' </summary>
    Private Sub DGV_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellEndEdit
        Try
            ' Rows without a user name in column 4 are not saved at all.
            If Me.DGV.Item(4, e.RowIndex).Value = "" Then
                Exit Sub
            End If
            If e.ColumnIndex = 4 Then
                Using neu = New class_adressbuch
                    If neu.userAnlegen(Me.DGV.Item(4, e.RowIndex).Value, e.RowIndex) = False Then
                        Exit Sub
                    End If
                End Using
                Me.DGV.Item(5, e.RowIndex).Value = Me.DGV.Item(4, e.RowIndex).Value & "@" & TextBox6.Text
            End If
            ' Runs after column 5 is rebuilt, so the saved book carries the new address.
            Using neu = New class_adressbuch
                neu.saveAdressBuch()
            End Using
            If e.ColumnIndex = 6 Then
                ' The password file sits in the user's own folder under the mail root, next to
                ' that user's mail.
                Dim Path As String = TextBox2.Text & "\" & Me.DGV.Item(4, e.RowIndex).Value & "\password.txt"
                Dim fipath As New IO.FileInfo(Path)
                ' The typed value is trimmed, then written encrypted through schreibeIniK_Crypt.
                Dim str As String = Me.DGV.Item(6, e.RowIndex).Value.ToString.Trim
                Using neu = New class_save_read
                    neu.schreibeIniK_Crypt(fipath.FullName, str)
                End Using
                Me.DGV.Item(6, e.RowIndex).Value = "********"
                Dim info As String = "Diese Eintragungen werden erst nach einen Neustart wirksam."
                If Me.sprache = "english" Then
                    info = "These entries are only effective after a reboot."
                End If
                Using neu = New class_message_dialog
                    neu.info(info)
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Typed characters are masked only while password column 6 is edited. The cast assumes every
    ''' edited column uses a TextBox editor.
    ''' </summary>
    Private Sub DGV_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DGV.EditingControlShowing
        If aktuelleCelle = 6 Then
            CType(Me.DGV.EditingControl, TextBox).PasswordChar = "*"
        Else
            ' The mask must be cleared explicitly, because DataGridView reuses its text editing
            ' control across columns and a mask set for column 6 would otherwise carry over.
            CType(Me.DGV.EditingControl, TextBox).PasswordChar = ""
        End If
    End Sub

    ''' <summary>
    ''' On each tick of checkIP, class_checkip writes its result into Label58.
    ''' </summary>
    Private Sub checkIP_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkIP.Tick
        Using neu = New class_checkip(1)
            neu.checkip(Label58)
        End Using
    End Sub

    ''' <summary>
    ''' Button1, Button3 and Button6 all save the basic settings, and only Button6 confirms the save
    ''' with a message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Using neu = New class_speicher_grund
            neu.saveGrundeinstellung()
        End Using
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Using neu = New class_speicher_grund
            neu.saveGrundeinstellung()
        End Using
    End Sub

    ''' <summary>
    ''' The chosen folder lands in TextBox2, the root for user folders and password files.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Using neu = New class_FolderDialog
            neu.holePfad(Me.TextBox2)
        End Using
    End Sub

    ''' <summary>
    ''' Same for TextBox3, whose non-empty value lets the protocol tab show the protocol.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Using neu = New class_FolderDialog
            neu.holePfad(Me.TextBox3)
        End Using
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Using neu = New class_speicher_grund()
            neu.saveGrundeinstellung()
        End Using
        Using neu = New class_message_dialog()
            ' With a sprache value other than german or english, the save still happens but no
            ' confirmation appears.
            If Me.sprache = "german" Then
                neu.info("Daten wurden gespeichert.")
            End If
            If Me.sprache = "english" Then
                neu.info("Data were stored.")
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Both crypt buttons log the choice and save it. The notice tells the user it applies only
    ''' after a restart.
    ''' </summary>
    Private Sub email_crypt_ja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles email_crypt_ja.Click
        Using neu = New class_write_protokoll
            neu.schreibeProtokoll("Email CRYPT=ja.")
        End Using
        Using neu = New class_speicher_grund
            neu.saveGrundeinstellung()
        End Using
        Dim info As String = "Diese Eintragungen werden erst nach einen Neustart wirksam."
        If Me.sprache = "english" Then
            info = "These entries are only effective after a reboot."
        End If
        Using neu = New class_message_dialog
            neu.info(info)
        End Using
    End Sub

    Private Sub email_crypt_nein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles email_crypt_nein.Click
        Using neu = New class_write_protokoll
            neu.schreibeProtokoll("Email CRYPT=nein.")
        End Using
        Using neu = New class_speicher_grund
            neu.saveGrundeinstellung()
        End Using
        Dim info As String = "Diese Eintragungen werden erst nach einen Neustart wirksam."
        If Me.sprache = "english" Then
            info = "These entries are only effective after a reboot."
        End If
        Using neu = New class_message_dialog
            neu.info(info)
        End Using
    End Sub

    ''' <summary>
    ''' Blocks the address chosen in ComboBox1, then saves the book so the blocked state is stored.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Using neu = New class_ueberwachung
            neu.sperreEmail(ComboBox1.SelectedItem)
        End Using
        Using neu = New class_adressbuch
            neu.saveAdressBuch()
        End Using
    End Sub

    ''' <summary>
    ''' Column 4 of the blocked grid releases that row's address by its index, then the book is
    ''' saved. Header clicks (row -1) are skipped.
    ''' </summary>
    Private Sub DGV_gesperrt_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_gesperrt.CellClick
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        If e.ColumnIndex = 4 Then
            Using neu = New class_ueberwachung
                neu.gebeEmailFrei(e.RowIndex)
            End Using
            Using neu = New class_adressbuch
                neu.saveAdressBuch()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the servers must not start: a missing path or server name (goes to tab 0)
    ''' or an empty address book (goes to tab 1). Every caller exits on True.
    ''' </summary>
    Public Function checkStart() As Boolean
        If Me.TextBox2.Text = "" Or Me.TextBox3.Text = "" Or Me.TextBox5.Text = "" Then
            Dim info As String = "Bitte füllen Sie erst die Grundeinstellung aus."
            If Me.sprache = "english" Then
                info = "You fill out only the basic setting, please."
            End If
            Using neu = New class_message_dialog
                neu.achtung(info)
            End Using
            TabControl1.SelectedIndex = 0
            Return True
        End If
        If Me.DGV.RowCount = 0 Then
            Dim info As String = "Legen Sie mindestens eine Email-Adresse an."
            If Me.sprache = "english" Then
                info = "You create first an emailaddress, please."
            End If
            Using neu = New class_message_dialog
                neu.achtung(info)
            End Using
            TabControl1.SelectedIndex = 1
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Toggles the SMTP server form. actionSMTP picks start or stop, the icon takes the image of
    ''' PictureBox13 or PictureBox14, and the group turns blue or pink.
    ''' </summary>
    Private Sub PictureBox11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox11.Click
        Try
            If checkStart() = True Then Exit Sub
            If Me.actionSMTP = True Then
                Me.actionSMTP = False
                PictureBox11.Image = PictureBox14.Image
                Me.GroupBox11.BackColor = Color.LightPink
                ' The handler is detached before closing, so no statistic arrives from a form
                ' being torn down. RemoveHandler with a new delegate still matches, because
                ' delegates to the same method of the same instance compare equal.
                RemoveHandler smtpThread.anzCounterForm, New smtp_server_empfangen.anzCounterFormEventHandler(AddressOf AddStatistikSMTP)
                smtpThread.closeConn()
                smtpThread.Close()
                ' Cleared so that the next start creates a fresh instance.
                smtpThread = Nothing
                Using neu = New class_write_protokoll
                    neu.schreibeProtokoll("SMTP Stop.")
                End Using
            Else
                Me.actionSMTP = True
                PictureBox11.Image = PictureBox13.Image
                Me.GroupBox11.BackColor = Color.LightSkyBlue
                ' A new form is made per start, shown, and shrunk to 20x20 by
                ' smtpServerKleinMachen, so it stays almost invisible.
                smtpThread = New smtp_server_empfangen
                smtpThread.Visible = True
                smtpServerKleinMachen()
                ' Attached only after the form is shown, so events raised before this line are not
                ' counted.
                AddHandler smtpThread.anzCounterForm, New smtp_server_empfangen.anzCounterFormEventHandler(AddressOf AddStatistikSMTP)
                Using neu = New class_write_protokoll
                    neu.schreibeProtokoll("SMTP Start.")
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle for POP3 with actionPOP, GroupBox10 and pop3Thread. Stopping here calls only
    ''' Close, with no closeConn step.
    ''' </summary>
    Private Sub PictureBox12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox12.Click
        Try
            If checkStart() = True Then Exit Sub
            If Me.actionPOP = True Then
                Me.actionPOP = False
                PictureBox12.Image = PictureBox14.Image
                Me.GroupBox10.BackColor = Color.LightPink
                RemoveHandler pop3Thread.anzCounterForm, New pop_server.anzCounterFormEventHandler(AddressOf AddStatistikPOP3)
                pop3Thread.Close()
                pop3Thread = Nothing
                Using neu = New class_write_protokoll
                    neu.schreibeProtokoll("POP Stop.")
                End Using
            Else
                Me.actionPOP = True
                PictureBox12.Image = PictureBox13.Image
                Me.GroupBox10.BackColor = Color.LightSkyBlue
                pop3Thread = New pop_server
                pop3Thread.Visible = True
                popServerKleinMachen()
                AddHandler pop3Thread.anzCounterForm, New pop_server.anzCounterFormEventHandler(AddressOf AddStatistikPOP3)
                Using neu = New class_write_protokoll
                    neu.schreibeProtokoll("POP Start.")
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            ' Tabs are matched by their pages, so the checks act in both languages.
            If TabControl1.SelectedTab Is TabPage2 And Me.TextBox6.Text = "" Then
                Dim info As String = "Wählen Sie bitte erst eine gültige Domain aus."
                If Me.sprache = "english" Then
                    info = "You select a valid domain, please."
                End If
                Using neu = New class_message_dialog
                    neu.achtung(info)
                End Using
                TabControl1.SelectedIndex = 0
                Me.TextBox6.Focus()
            End If
            ' Opening the protocol tab reloads the protocol display each time, but only once a
            ' protocol path is set in TextBox3.
            If TabControl1.SelectedTab Is TabPage6 And Me.TextBox3.Text <> "" Then
                Using neu = New class_write_protokoll
                    neu.zeigeProtokoll()
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switches to hidden mode after a start check and a confirmation. A failed checkStart puts the
    ''' choice back on RadioButton1.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        Try
            If checkStart() = True Then
                RadioButton1.Checked = True
                Exit Sub
            End If
            Dim antwort As Integer
            Dim info As String = "Sie können jederzeit, das Programm " & vbNewLine & _
              "mit der rechten Mousetaste in der rechten Taskleiste wieder öffnen." & vbNewLine & vbNewLine & _
                                vbTab & "Wollen Sie das Programm jetzt verstecken?"
            If Me.sprache = "english" Then
                info = "You can the program finalize any time over the right mouse button. Want you then program hide?"
            End If
            Using neu = New class_message_dialog
                antwort = neu.frage_ja_nein(info)
            End Using
            ' After No, RadioButton2 stays checked while the window remains visible.
            If antwort = vbNo Then
                Exit Sub
            End If
            Using neu = New class_write_protokoll
                neu.schreibeProtokoll("Email-Server versteckt-Modus.")
            End Using
            ' The tray icon is shown before the window hides, so the program stays reachable
            ' through its context menu. The mode is then saved with the basic settings.
            Me.NotifyIcon1.Visible = True
            Me.Visible = False
            Using neu = New class_speicher_grund()
                neu.saveGrundeinstellung()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' End stops the process at once without closing forms. The tray icon is hidden first, because
    ''' otherwise it can remain in the notification area after exit.
    ''' </summary>
    Private Sub ProgrammBeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgrammBeendenToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        End
    End Sub

    ''' <summary>
    ''' Returns to visible mode: the tray icon goes off, RadioButton1 is checked in code, the window
    ''' shows, and the mode is saved.
    ''' </summary>
    Private Sub remindanzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles remindanzeigenToolStripMenuItem.Click
        Try
            Using neu = New class_write_protokoll
                neu.schreibeProtokoll("Email-Server anzeige-Modus.")
            End Using
            NotifyIcon1.Visible = False
            RadioButton1.Checked = True
            Me.Visible = True
            Using neu = New class_speicher_grund()
                neu.saveGrundeinstellung()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any button press on the tray icon hides the window. A right press opens the context menu at
    ''' the cursor, and a left press closes it.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown
        Try
            Me.Visible = False
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim point As New Point
                point.X = Cursor.Position.X
                point.Y = Cursor.Position.Y
                Me.ContextMenuStrip1.Show(point)
            End If
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.ContextMenuStrip1.Hide()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only an explicit No keeps the program running, and any other answer ends it with End.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim buttonAntwort As Integer
        Dim info As String = "Wollen Sie das Programm tatsächlich beenden?"
        If Me.sprache = "english" Then
            info = "You really want to exit the program?"
        End If
        Using neu = New class_message_dialog
            buttonAntwort = neu.frage_ja_nein(info)
        End Using
        If buttonAntwort = vbNo Then
        Else
            End
        End If
    End Sub

    ''' <summary>
    ''' First part of loading: the basic settings and the server name. With a saved admin password
    ''' the window stays hidden and out of the taskbar until Login accepts the password and calls
    ''' ladenZwei; without one, loading goes on at once.
    ''' </summary>
    Private Sub emailControll_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Created before settings and the address book load, since the later stages and
        ' DGV_CellClick use these lists.
        arrayEmail = New SortedList
        arrayEmailGesperrt = New SortedList
        Using neu = New class_speicher_grund()
            neu.loadGrundeinstellung()
        End Using
        ' A stored server name starts resolving in the background at once, before the login
        ' decision.
        If TextBox5.Text.Trim <> "" Then starteAenderungServer()
        If TextBox1.Text.Trim <> "" Then
            ' BeginInvoke defers Hide until after Load returns, because a form that hides inside
            ' its own Load is shown again when Load finishes.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
            Login.Show()
        Else
            ladenZwei()
        End If
    End Sub

    ''' <summary>
    ''' Second part of loading: grids, address book, www-Connect forms and timers, the servers
    ''' marked "autom", and the hidden mode.
    ''' </summary>
    Public Sub ladenZwei()
        ' The address book grid is built first and then filled, so columns exist before rows are
        ' loaded.
        Using neu = New class_adressbuch
            neu.erstelleAdressbuch()
            neu.loadAdressBuch()
        End Using
        ' The statistics and blocked grids get their columns here, before any server is started
        ' below and raises events into them.
        Using neu = New class_ueberwachung
            neu.erstelleDGVsmtp()
            neu.erstelleDGVpop()
            neu.erstelleDGVgesperrteEmail()
            neu.schreibeDGVGesperrt()
        End Using
        Using neu = New class_zeitplaner
            neu.createBoxenPOP("an", "an", "an", "an")
            neu.createBoxenSMTP("an", "an", "an", "an")
        End Using
        Using neu = New zusatzPOP
            neu.loadFormular()
        End Using
        Using neu = New zusatzSMTP
            neu.loadFormular()
        End Using
        ' Servers whose auto-start checkboxes are set go through the same click handlers. These
        ' run checkStart first and can show its warnings during load.
        If CheckBox_smtp.Checked = True Then PictureBox11_Click(PictureBox11, EventArgs.Empty)
        If CheckBox_pop.Checked = True Then PictureBox12_Click(PictureBox12, EventArgs.Empty)
        NotifyIcon1.Icon = Me.Icon
        ' Hidden mode is restored with the tray icon, using the same deferred Hide as in Load.
        If RadioButton2.Checked = True Then
            NotifyIcon1.Visible = True
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))
        End If
        ' A failure while setting the timers is caught, so the rest of loading is not affected.
        Try
            setTimerPOP()
            setTimerSMTP()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the server settings; the detected name follows once TextBox5 is resolved.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        starteAenderungServer()
        Using neu = New class_speicher_grund
            neu.saveGrundeinstellung()
        End Using
    End Sub

    ''' <summary>
    ''' Panel1 shows while class_aenderungServer resolves TextBox5 on a thread of its own.
    ''' </summary>
    Private Sub starteAenderungServer()
        Panel1.Visible = True
        Panel1.BringToFront()
        ' The server name is read once here, so a later change in TextBox5 needs another call.
        Dim aenderung As New class_aenderungServer(TextBox5.Text.Trim)
        AddHandler aenderung.anzPanel1, AddressOf setPanel1
        ' A background thread does not keep the process alive if the lookup is still running at
        ' exit.
        Dim th As New Threading.Thread(AddressOf aenderung.aenderungServer)
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>
    ''' anzPanel1: the detected name goes into TextBox6 on the window's thread, and Panel1 hides.
    ''' </summary>
    Public Sub setPanel1(ByVal e As class_panel1)
        ' Invoke waits until TextBox6 and Panel1 have been updated on the window's thread.
        If Me.InvokeRequired Then
            Me.Invoke(New SetConnectPanel1(AddressOf setPanel1), New Object() {e})
        Else
            TextBox6.Text = e.newName
            Panel1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the running SMTP form to 20x20, and MaximumSize keeps it from being enlarged. Needs
    ''' smtpThread to be set, which PictureBox11_Click does just before calling it.
    ''' </summary>
    Public Sub smtpServerKleinMachen()
        smtpThread.Width = 20
        smtpThread.Height = 20
        smtpThread.MaximumSize = New Point(20, 20)
    End Sub

    ''' <summary>
    ''' Same for the POP3 form. It must run after pop3Thread is created.
    ''' </summary>
    Public Sub popServerKleinMachen()
        pop3Thread.Width = 20
        pop3Thread.Height = 20
        pop3Thread.MaximumSize = New Point(20, 20)
    End Sub

    ''' <summary>
    ''' Choosing visible mode only saves the setting, since the window is already visible whenever
    ''' this button can be clicked.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        Using neu = New class_speicher_grund()
            neu.saveGrundeinstellung()
        End Using
    End Sub
End Class
