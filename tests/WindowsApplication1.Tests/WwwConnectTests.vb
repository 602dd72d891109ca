Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The outside mail account is played by the program's own POP3 and SMTP server classes with a
''' mail folder of their own, as a second copy of the program would.
''' </summary>
<TestFixture> Public Class WwwConnectTests
    Inherits Grundlage

    ''' <summary>
    ''' Folder that plays the provider's mail store; starteAnbieter sets it, and tests read it
    ''' afterwards to see what the provider holds.
    ''' </summary>
    Private anbieter As String
    ''' <summary>
    ''' Both listeners bind to port 0 so the system picks a free port; hafenPort reads it back and
    ''' TearDown stops both.
    ''' </summary>
    Private anbieterPop As TcpListener
    Private anbieterSmtp As TcpListener

    Private Sub starteAnbieter()
        anbieter = Path.Combine(ordner, "anbieter")
        ' carol gets an encrypted password file and one plain mail, so the provider has exactly
        ' one message to fetch.
        Directory.CreateDirectory(Path.Combine(anbieter, "carol"))
        Using schreiben As New class_save_read
            schreiben.schreibeIniK_Crypt(Path.Combine(anbieter, "carol", "password.txt"), "kennwort")
            schreiben.schreibeIniK(Path.Combine(anbieter, "carol", "20260101120000000_n.mail"), "From: dave@other.example" & vbCrLf & "To: carol@other.example" & vbCrLf & vbCrLf & "Hallo von aussen" & vbCrLf & "." & vbCrLf)
        End Using
        anbieterPop = New TcpListener(IPAddress.Loopback, 0)
        anbieterPop.Start()
        ' WaitingOfProzess serves the POP side over the provider folder on a background thread, so
        ' it never keeps the test run alive.
        Dim pop As New WaitingOfProzess(anbieterPop, anbieter)
        Dim popThread As New Threading.Thread(AddressOf pop.waitingForClient) With {.IsBackground = True}
        popThread.Start()
        anbieterSmtp = New TcpListener(IPAddress.Loopback, 0)
        anbieterSmtp.Start()
        Dim bekannt As New SortedList
        bekannt.Add("alice@" & domain(), 0)
        Dim smtp As New WaitingOfProzess2(New container_smtp_server_empfangen(anbieterSmtp, bekannt, New SortedList, anbieter, False))
        Dim smtpThread As New Threading.Thread(AddressOf smtp.waitingForClient) With {.IsBackground = True}
        smtpThread.Start()
    End Sub

    <TearDown> Public Sub AnbieterStoppen()
        ' Stopping the listeners frees their ports between tests; each is checked for Nothing
        ' because only tests that call starteAnbieter create them.
        If anbieterPop IsNot Nothing Then anbieterPop.Stop()
        If anbieterSmtp IsNot Nothing Then anbieterSmtp.Stop()
    End Sub

    Private Sub kontoPOP(ByVal port As Integer)
        fenster.emailserverpop.Text = "127.0.0.1"
        fenster.emailportpop.Text = port.ToString
        fenster.emailanmeldenamepop.Text = "carol"
        fenster.emailkennwortpop.Text = "kennwort"
        fenster.emailemailpop.Text = "carol@other.example"
    End Sub

    Private Sub kontoSMTP(ByVal port As Integer)
        fenster.emailserversmtp.Text = "127.0.0.1"
        fenster.emailportsmtp.Text = port.ToString
        fenster.emailanmeldenamesmtp.Text = "carol"
        fenster.emailkennwortsmtp.Text = "kennwort"
        fenster.emailemailsmtp.Text = "carol@other.example"
    End Sub

    Private Function hafenPort(ByVal l As TcpListener) As Integer
        ' With port 0, the real port is only known after Start, from the listener's local end
        ' point.
        Return CType(l.LocalEndpoint, IPEndPoint).Port
    End Function

    ''' <summary>
    ''' A mail from alice to an outside recipient, as the SMTP server leaves it in sendewww.
    ''' </summary>
    Private Sub postAusgang()
        ' The folder is created first because it may not exist before the SMTP server has run.
        Directory.CreateDirectory(mailOrdner("sendewww"))
        Using schreiben As New class_save_read
            schreiben.schreibeIniK(Path.Combine(mailOrdner("sendewww"), "20260101120000000_n.mail"), "From: Alice <alice@" & domain() & ">" & vbCrLf & "Reply-To: alice@" & domain() & vbCrLf & "To: someone@other.example" & vbCrLf & vbCrLf & "Hallo nach aussen" & vbCrLf & "." & vbCrLf)
        End Using
    End Sub

    ''' <summary>
    ''' A von-bis schedule of tomorrow only, so now lies outside it.
    ''' </summary>
    Private Function morgen() As String
        ' German weekday names indexed like DayOfWeek, with Sunday as 0; adding one and taking Mod
        ' 7 wraps Saturday (6) to 7 Mod 7 = 0, Sonntag.
        Return New String() {"Sonntag", "Montag", "Dienstag", "Mittwoch", "Donnerstag", "Freitag", "Samstag"}((Now.DayOfWeek + 1) Mod 7)
    End Function

    Private Function abgeholt() As Boolean
        ' Exists is checked first because GetFiles throws on a missing folder, and bob's folder
        ' may not exist before the fetch.
        Return Directory.Exists(mailOrdner("bob")) AndAlso Directory.GetFiles(mailOrdner("bob"), "*.mail").Length > 0
    End Function

    <Test> Public Sub Speichern_verlangt_alle_Felder_und_kommt_nach_Neustart_zurueck()
        grundeinstellung()
        starteMitAdressen("alice")
        ' Clicking both save buttons with empty fields must give the fill-all-fields warning once
        ' each.
        klick(fenster.emailspeicherpop)
        klick(fenster.emailspeichersmtp)
        Assert.AreEqual(2, meldungen.Where(Function(m) m = "Bitte füllen Sie alle Felder aus.").Count)
        kontoPOP(110)
        kontoSMTP(25)
        ' A password containing a pipe is saved and must come back unchanged after the restart.
        fenster.emailkennwortpop.Text = "kenn|wort"
        fenster.emailsyncpop_inteval.Text = "60"
        ' The schedule names only tomorrow; after saving, no pop_load_www window is open and the
        ' last-sync field stays empty.
        fenster.emailsyncpop_wtvon.SelectedItem = morgen()
        fenster.emailsyncpop_wtbis.SelectedItem = morgen()
        fenster.emailsyncpop_zeitvon.SelectedItem = "08"
        fenster.emailsyncpop_zeitbis.SelectedItem = "17"
        fenster.emailsyncsmtp_wtvon.SelectedItem = morgen()
        fenster.emailsyncsmtp_wtbis.SelectedItem = morgen()
        klick(fenster.emailspeicherpop)
        klick(fenster.emailspeichersmtp)
        Assert.AreEqual(2, meldungen.Where(Function(m) m = "Speicherung war erfolgreich.").Count)
        Assert.IsFalse(Application.OpenForms.OfType(Of pop_load_www).Any())
        Assert.AreEqual("", fenster.emailsyncpop_last.Text)
        starteNeu()
        Assert.AreEqual("carol", fenster.emailanmeldenamepop.Text)
        Assert.AreEqual("kenn|wort", fenster.emailkennwortpop.Text)
        Assert.AreEqual("carol@other.example", fenster.emailemailpop.Text)
        Assert.AreEqual("kennwort", fenster.emailkennwortsmtp.Text)
        Assert.AreEqual("25", fenster.emailportsmtp.Text)
        Assert.AreEqual("60", fenster.emailsyncpop_inteval.Text)
        Assert.AreEqual(morgen(), fenster.emailsyncpop_wtvon.Text)
        Assert.AreEqual("17", fenster.emailsyncpop_zeitbis.Text)
        Assert.AreEqual(morgen(), fenster.emailsyncsmtp_wtbis.Text)
        ' The SMTP start hour was never chosen and comes back as 'an'.
        Assert.AreEqual("an", fenster.emailsyncsmtp_zeitvon.Text)
    End Sub

    <Test> Public Sub Verbindungstest_gegen_Anbieter_und_geschlossenen_Port()
        grundeinstellung()
        starteMitAdressen("alice")
        starteAnbieter()
        kontoPOP(hafenPort(anbieterPop))
        kontoSMTP(hafenPort(anbieterSmtp))
        meldungen.Clear()
        klick(fenster.emailtestpop)
        klick(fenster.emailtestsmtp)
        ' Both tests against the running provider must pass, one message per click.
        CollectionAssert.AreEqual(New String() {"Verbindungstest erfolgreich bestanden.", "Verbindungstest erfolgreich bestanden."}, meldungen)
        meldungen.Clear()
        ' Three failures are expected: the wrong POP password, then POP and SMTP on a freierPort()
        ' port, where no provider has been started.
        fenster.emailkennwortpop.Text = "falsch"
        klick(fenster.emailtestpop)
        kontoPOP(freierPort())
        kontoSMTP(freierPort())
        klick(fenster.emailtestpop)
        klick(fenster.emailtestsmtp)
        Assert.AreEqual(3, meldungen.Where(Function(m) m = "ACHTUNG! Es konnte keine Verbindung hergestellt werden.").Count)
    End Sub

    ''' <summary>
    ''' A provider that offers AUTH LOGIN gets the account's name and password, base64 coded.
    ''' </summary>
    <Test> Public Sub Verbindungstest_meldet_sich_mit_AUTH_LOGIN_an()
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim gehoert As New List(Of String)
        ' The fake provider reads one line and answers with the next reply in the list, five
        ' times; the first reply is a two-line EHLO answer whose last line offers AUTH PLAIN
        ' LOGIN.
        Dim gegenstelle As Threading.Tasks.Task = Threading.Tasks.Task.Run(
            Sub()
                Using sitzung As TcpClient = server.AcceptTcpClient()
                    Dim leser As New StreamReader(sitzung.GetStream())
                    Dim schreiber As New StreamWriter(sitzung.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                    schreiber.WriteLine("220 anbieter")
                    For Each antwort As String In New String() {"250-anbieter" & vbCrLf & "250 AUTH PLAIN LOGIN", "334 VXNlcm5hbWU6", "334 UGFzc3dvcmQ6", "235 ok", "221 bye"}
                        gehoert.Add(leser.ReadLine())
                        schreiber.WriteLine(antwort)
                    Next
                End Using
            End Sub)
        Using verbindung As New class_zusatz
            Assert.IsTrue(verbindung.ConnectSMTP("127.0.0.1", hafenPort(server), "carol", "kennwort"))
        End Using
        ' Wait gives the fake provider at most five seconds to finish before the listener is
        ' stopped and the recorded lines are read.
        gegenstelle.Wait(5000)
        server.Stop()
        ' After the client's first line, which got the EHLO answer, the provider must see AUTH
        ' LOGIN, the two coded credentials and QUIT, in that order.
        CollectionAssert.AreEqual(New String() {"AUTH LOGIN", "Y2Fyb2w=", "a2VubndvcnQ=", "QUIT"}, gehoert.Skip(1))
    End Sub

    <Test> Public Sub Sync_holt_die_Mails_des_Kontos_in_jedes_Postfach()

        grundeinstellung()
        starteMitAdressen("alice", "bob")
        starteAnbieter()
        kontoPOP(hafenPort(anbieterPop))
        ' Syncing runs only with emailsyncpop_on checked; the test then waits, with a limit of 60,
        ' until bob has a mail and no pop_load_www window is open any more.
        fenster.emailsyncpop_on.Checked = True
        klick(fenster.button_sync_pop)
        pumpe(Function() abgeholt() AndAlso Not Application.OpenForms.OfType(Of pop_load_www).Any(), 60)
        ' alice's copy is stored unchanged and in plain text, and bob gets the same mail, so the
        ' account's mail reaches every mailbox.
        StringAssert.StartsWith("From: dave@other.example" & vbCrLf & "To: carol@other.example" & vbCrLf & vbCrLf & "Hallo von aussen" & vbCrLf, File.ReadAllText(Directory.GetFiles(mailOrdner("alice"), "*.mail")(0)))
        StringAssert.Contains("Hallo von aussen", File.ReadAllText(Directory.GetFiles(mailOrdner("bob"), "*.mail")(0)))
        ' One copy is kept in loadwww_sicherung, the provider's mailbox is emptied and the
        ' last-sync time is filled in.
        Assert.AreEqual(1, Directory.GetFiles(mailOrdner("loadwww_sicherung"), "*.mail").Length)
        Assert.AreEqual(0, Directory.GetFiles(Path.Combine(anbieter, "carol"), "*.mail").Length)
        Assert.AreNotEqual("", fenster.emailsyncpop_last.Text)
    End Sub

    <Test> Public Sub Sync_mit_falschem_Passwort_endet_die_Sitzung()
        grundeinstellung()
        starteMitAdressen("alice")
        starteAnbieter()
        kontoPOP(hafenPort(anbieterPop))
        fenster.emailkennwortpop.Text = "falsch"
        fenster.emailsyncpop_on.Checked = True
        klick(fenster.button_sync_pop)
        ' With the wrong password the window must still close within the limit, and carol's one
        ' mail stays with the provider.
        pumpe(Function() Not Application.OpenForms.OfType(Of pop_load_www).Any(), 30)
        Assert.IsFalse(Application.OpenForms.OfType(Of pop_load_www).Any())
        Assert.AreEqual(1, Directory.GetFiles(Path.Combine(anbieter, "carol"), "*.mail").Length)
    End Sub

    <Test> Public Sub Sync_ohne_Ablageordner_meldet_den_Fehler()
        grundeinstellung()
        starteMitAdressen("alice")
        kontoPOP(freierPort())
        ' A file named datei takes the place of the mail folder, so no mailbox folder can be made
        ' under it, and the error comes as a message starting with 'start pop_load_www '.
        File.WriteAllText(Path.Combine(ordner, "datei"), "")
        fenster.TextBox2.Text = Path.Combine(ordner, "datei")
        fenster.emailsyncpop_on.Checked = True
        klick(fenster.button_sync_pop)
        pumpe(Function() meldungen.Count > 0, 10)
        Assert.IsTrue(meldungen.Any(Function(m) m.StartsWith("start pop_load_www ")))
    End Sub

    ''' <summary>
    ''' A provider whose answer to RETR comes in two parts, a second apart.
    ''' </summary>
    <Test> Public Sub Sync_holt_eine_Mail_die_in_Teilen_ankommt()
        grundeinstellung()
        starteMitAdressen("alice")
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        ' The fake POP server answers LIST with one message of 30 bytes and any other command but
        ' RETR with +OK, and reads until the client closes the connection.
        Dim gegenstelle As Threading.Tasks.Task = Threading.Tasks.Task.Run(
            Sub()
                Using sitzung As TcpClient = server.AcceptTcpClient()
                    Dim leser As New StreamReader(sitzung.GetStream())
                    Dim schreiber As New StreamWriter(sitzung.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                    schreiber.WriteLine("+OK anbieter")
                    Dim zeile As String = leser.ReadLine()
                    While zeile IsNot Nothing
                        If zeile.StartsWith("LIST") Then
                            schreiber.WriteLine("+OK 1 messages" & vbCrLf & "1 30" & vbCrLf & ".")
                        ElseIf zeile.StartsWith("RETR") Then
                            ' The RETR answer is split: the status line and first header, a
                            ' 1.5-second pause, then the rest with the end dot, so the client must
                            ' keep reading until the end mark.
                            schreiber.Write("+OK 30" & vbCrLf & "Subject: Teile" & vbCrLf)
                            Threading.Thread.Sleep(1500)
                            schreiber.WriteLine(vbCrLf & "zweiter Teil" & vbCrLf & ".")
                        Else
                            schreiber.WriteLine("+OK")
                        End If
                        zeile = leser.ReadLine()
                    End While
                End Using
            End Sub)
        kontoPOP(hafenPort(server))
        fenster.emailsyncpop_on.Checked = True
        klick(fenster.button_sync_pop)
        pumpe(Function() Directory.Exists(mailOrdner("alice")) AndAlso Directory.GetFiles(mailOrdner("alice"), "*.mail").Length > 0 AndAlso Not Application.OpenForms.OfType(Of pop_load_www).Any(), 30)
        server.Stop()
        ' The stored file holds both parts joined in order, without the +OK status line, and ends
        ' with the dot line.
        Assert.AreEqual("Subject: Teile" & vbCrLf & vbCrLf & "zweiter Teil" & vbCrLf & "." & vbCrLf, File.ReadAllText(Directory.GetFiles(mailOrdner("alice"), "*.mail")(0)))
    End Sub

    <Test> Public Sub Sync_sendet_sendewww_ueber_den_Anbieter()
        grundeinstellung()
        starteMitAdressen("alice")
        starteAnbieter()
        postAusgang()
        kontoSMTP(hafenPort(anbieterSmtp))
        fenster.emailsyncsmtp_wtvon.SelectedItem = morgen()
        fenster.emailsyncsmtp_wtbis.SelectedItem = morgen()
        ' With emailsyncsmtp_on unchecked the button sends nothing; once it is checked, the same
        ' click sends even though the schedule names only tomorrow.
        klick(fenster.button_sync_smtp)
        Assert.AreEqual(1, Directory.GetFiles(mailOrdner("sendewww"), "*.mail").Length)
        fenster.emailsyncsmtp_on.Checked = True
        klick(fenster.button_sync_smtp)
        Assert.AreEqual(0, Directory.GetFiles(mailOrdner("sendewww"), "*.mail").Length)
        Dim angekommen() As String = Directory.GetFiles(Path.Combine(anbieter, "sendewww"), "*.mail")
        Assert.AreEqual(1, angekommen.Length)
        StringAssert.Contains("Hallo nach aussen", File.ReadAllText(angekommen(0)))
    End Sub

    ''' <summary>
    ''' A mail with a text part and two attachments, taken apart by class_emailinhalt2.
    ''' </summary>
    <Test> Public Sub Mailinhalt_wird_in_Kopf_Text_und_Anhaenge_zerlegt()
        ' Template for one attachment part: {0} is the application subtype and {1} the file name;
        ' it is used twice below to build two attachments.
        Dim teil As String = "--grenze" & vbCrLf & "Content-Type: application/{0}; name=""{1}""" & vbCrLf & "Content-Disposition: attachment; filename=""{1}""" & vbCrLf & vbCrLf & "QUJD" & vbCrLf
        Dim mail As String = "Delivered-To: postmaster@other.example" & vbCrLf & "From: Dave <dave@other.example>" & vbCrLf & "To: carol@other.example" & vbCrLf & _
            "Subject: Anhang" & vbCrLf & "Date: Tue, 15 Dec 2026 10:00:00 +0100" & vbCrLf & "Content-Type: multipart/mixed; boundary=""grenze""" & vbCrLf & vbCrLf & _
            "--grenze" & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf & "Content-Transfer-Encoding: 7bit" & vbCrLf & vbCrLf & "Hallo Carol" & vbCrLf & _
            String.Format(teil, "pdf", "a.pdf") & String.Format(teil, "zip", "b.zip") & "--grenze--" & vbCrLf
        ' The file is written to the current directory but read from ordner, so the test relies on
        ' the two being the same folder.
        File.WriteAllText("20260101120000000_n.mail", mail)
        Using inhalt As New class_emailinhalt2
            inhalt.extract(Path.Combine(ordner, "20260101120000000_n.mail"))
            ' The recipient comes from the To header, not Delivered-To, and the body text comes
            ' back without its trailing line break.
            Assert.AreEqual("carol@other.example", inhalt.email_an)
            Assert.AreEqual("Dave <dave@other.example>", inhalt.email_von)
            Assert.AreEqual("Tue, 15 Dec 2026 10:00:00 +0100", inhalt.email_date)
            Assert.AreEqual("Hallo Carol", inhalt.email_body_text)
            Assert.AreEqual(2, inhalt.email_anhang_Liste.Count)
        End Using
    End Sub

    <Test> Public Sub Zeitgeber_holen_und_senden_von_selbst()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        starteAnbieter()
        postAusgang()
        kontoPOP(hafenPort(anbieterPop))
        kontoSMTP(hafenPort(anbieterSmtp))
        fenster.emailsyncpop_wtvon.SelectedItem = morgen()
        fenster.emailsyncpop_wtbis.SelectedItem = morgen()
        fenster.emailsyncsmtp_wtvon.SelectedItem = morgen()
        fenster.emailsyncsmtp_wtbis.SelectedItem = morgen()
        ' OnLeave is protected on Control, so reflection raises the leave event as if the user had
        ' left each interval field.
        Dim verlassen As Reflection.MethodInfo = GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' No whole positive number leaves the timers as they were.
        fenster.emailsyncpop_inteval.Text = "drei"
        fenster.emailsyncsmtp_interval.Text = "0"
        verlassen.Invoke(fenster.emailsyncpop_inteval, New Object() {EventArgs.Empty})
        verlassen.Invoke(fenster.emailsyncsmtp_interval, New Object() {EventArgs.Empty})
        Assert.IsFalse(fenster.timer_hole_www.Enabled)
        Assert.IsFalse(fenster.timer_sende_www.Enabled)
        fenster.emailsyncpop_inteval.Text = "3"
        fenster.emailsyncsmtp_interval.Text = "3"
        ' A value of 3 switches both timers on once the fields are left.
        verlassen.Invoke(fenster.emailsyncpop_inteval, New Object() {EventArgs.Empty})
        verlassen.Invoke(fenster.emailsyncsmtp_interval, New Object() {EventArgs.Empty})
        Assert.IsTrue(fenster.timer_hole_www.Enabled)
        Assert.IsTrue(fenster.timer_sende_www.Enabled)
        fenster.emailsyncpop_on.Checked = True
        fenster.emailsyncsmtp_on.Checked = True
        ' Both jobs now run by timer alone: the wait ends when bob has a fetched mail and sendewww
        ' is empty. sendewww exists from postAusgang, so its file count can be read on every pass.
        pumpe(Function() abgeholt() And Directory.GetFiles(mailOrdner("sendewww"), "*.mail").Length = 0, 60)
        Assert.IsTrue(abgeholt())
        Assert.AreEqual(0, Directory.GetFiles(mailOrdner("sendewww"), "*.mail").Length)
        ' Later runs find nothing new; their window closes while the fetch still reports.
        pumpe(Function() False, 8)
        Assert.IsFalse(meldungen.Any(Function(m) m.StartsWith("f3")))
    End Sub
End Class
