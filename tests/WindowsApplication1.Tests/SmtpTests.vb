''' <summary>
''' Drives the program's SMTP server over a real socket and checks where each message ends up and
''' what the window shows. Each test prepares settings and mailboxes through the inherited helpers,
''' turns the server on by clicking PictureBox11, then talks to smtpPort through sende or through
''' its own command sequence. Replies are checked by list position, so the order of commands fixes
''' which index holds which answer. Results are then read from the mailbox folders, the SMTP grid,
''' the counter label and the log file.
''' </summary>
<TestFixture> Public Class SmtpTests
    Inherits Grundlage

    ''' <summary>
    ''' One SMTP dialogue as a mail client has it; returns the server's answers.
    ''' </summary>
    Private Function sende(ByVal von As String, ByVal an As String) As List(Of String)
        ' Replies come back in send order: greeting, EHLO, MAIL, then RCPT, DATA and the message
        ' end, and QUIT last. An accepted dialogue therefore yields indexes 0 to 6, with 5
        ' answering the message.
        Return imHintergrund(Function()
                                 Dim antworten As New List(Of String)
                                 Using c As New Zeilenclient(smtpPort)
                                     antworten.Add(c.Gruss)
                                     antworten.Add(c.sende("EHLO test"))
                                     antworten.Add(c.sende("MAIL FROM:<" & von & ">"))
                                     ' Only a 250 to MAIL FROM goes on to RCPT and DATA, so a
                                     ' refused sender's list has four entries, with QUIT's reply
                                     ' last.
                                     If antworten.Last.StartsWith("250") Then
                                         antworten.Add(c.sende("RCPT TO:<" & an & ">"))
                                         antworten.Add(c.sende("DATA"))
                                         ' The message and its end dot go out in one send, so the
                                         ' server gets both together.
                                         antworten.Add(c.sende("From: " & von & vbCrLf & "To: " & an & vbCrLf & "Subject: Test" & vbCrLf & vbCrLf & "Hallo Bob" & vbCrLf & "."))
                                     End If
                                     antworten.Add(c.sende("QUIT"))
                                 End Using
                                 Return antworten
                             End Function)
    End Function

    <Test> Public Sub Mail_landet_im_Postfach_mit_Statistik()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        klick(fenster.PictureBox11)
        ' The first click on PictureBox11 turns the server on, and its group box turns
        ' LightSkyBlue.
        Assert.IsTrue(fenster.actionSMTP)
        Assert.AreEqual(Drawing.Color.LightSkyBlue, fenster.GroupBox11.BackColor)
        Dim antworten As List(Of String) = sende("alice@" & domain(), "bob@" & domain())
        StringAssert.StartsWith("220", antworten(0))
        ' A 250 at index 5 means the message with its end dot was accepted.
        StringAssert.StartsWith("250", antworten(5))
        Dim mails() As String = Directory.GetFiles(mailOrdner("bob"), "*_n.mail")
        Assert.AreEqual(1, mails.Length)
        StringAssert.Contains("Hallo Bob", File.ReadAllText(mails(0)))
        ' The grid is read only once pumpe sees one row in it: sender, recipient and a count of 1,
        ' which Label13 repeats.
        pumpe(Function() fenster.DGV_smtp.RowCount = 1)
        Assert.AreEqual("alice@" & domain(), fenster.DGV_smtp(0, 0).Value)
        Assert.AreEqual("bob@" & domain(), fenster.DGV_smtp(1, 0).Value)
        Assert.AreEqual("1", fenster.DGV_smtp(2, 0).Value)
        Assert.AreEqual("1", fenster.Label13.Text)
        klick(fenster.PictureBox11)
        Assert.IsFalse(fenster.actionSMTP)
        Assert.IsTrue(portFrei(smtpPort))
        Dim protokoll As String = File.ReadAllText(Directory.GetFiles(Path.Combine(ordner, "log"))(0))
        StringAssert.Contains("SMTP Start.", protokoll)
        StringAssert.Contains("SMTP-Meldung alice@" & domain() & "/bob@" & domain(), protokoll)
    End Sub

    <Test> Public Sub Verschluesselt_abgelegte_Mail_ist_nicht_lesbar()
        grundeinstellung(crypt:=True)
        starteMitAdressen("alice", "bob")
        klick(fenster.PictureBox11)
        sende("alice@" & domain(), "bob@" & domain())
        ' With crypt on, the file ends in _j instead of _n, and its raw text hides the body until
        ' leseIniK_Crypt reads it.
        Dim mails() As String = Directory.GetFiles(mailOrdner("bob"), "*_j.mail")
        Assert.AreEqual(1, mails.Length)
        StringAssert.DoesNotContain("Hallo Bob", File.ReadAllText(mails(0)))
        Using lesen As New class_save_read
            StringAssert.Contains("Hallo Bob", lesen.leseIniK_Crypt(mails(0)))
        End Using
    End Sub

    <Test> Public Sub Mail_nach_aussen_geht_nach_sendewww()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        klick(fenster.PictureBox11)
        ' A recipient outside domain() is queued in sendewww, not delivered locally.
        sende("alice@" & domain(), "someone@other.example")
        Assert.AreEqual(1, Directory.GetFiles(mailOrdner("sendewww"), "*.mail").Length)
        Assert.AreEqual(0, Directory.GetFiles(mailOrdner("bob"), "*.mail").Length)
    End Sub

    <Test> Public Sub Unbekannter_oder_gesperrter_Absender_bekommt_550()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        ' Selecting bob and clicking Button7 locks bob, as the 'is locked' reply below shows.
        fenster.ComboBox1.SelectedItem = "bob@" & domain()
        klick(fenster.Button7)
        klick(fenster.PictureBox11)
        ' Index 2 is the MAIL FROM reply; mallory is unknown and bob is locked, so both get 550.
        StringAssert.StartsWith("550", sende("mallory@" & domain(), "alice@" & domain())(2))
        StringAssert.StartsWith("550", sende("bob@" & domain(), "alice@" & domain())(2))
        Assert.AreEqual(0, Directory.GetFiles(mailOrdner("alice"), "*.mail").Length)
        ' A locked recipient is refused as well.
        Assert.AreEqual("550 user bob@" & domain() & " is locked.", sende("alice@" & domain(), "bob@" & domain())(3))
        Assert.AreEqual(0, Directory.GetFiles(mailOrdner("bob"), "*.mail").Length)
    End Sub

    <Test> Public Sub DATA_nur_nach_MAIL_und_RCPT_und_Ende_in_eigenem_Paket()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        klick(fenster.PictureBox11)
        ' Indexes 0 and 2 answer the two DATA commands sent too early, 5 the accepted DATA and 6
        ' the end dot.
        Dim antworten As List(Of String) = imHintergrund(Function()
                                                             Dim a As New List(Of String)
                                                             Using c As New Zeilenclient(smtpPort)
                                                                 a.Add(c.sende("DATA"))
                                                                 a.Add(c.sende("MAIL FROM:<mallory@" & domain() & ">"))
                                                                 a.Add(c.sende("DATA"))
                                                                 a.Add(c.sende("MAIL FROM:<alice@" & domain() & ">"))
                                                                 a.Add(c.sende("RCPT TO:<bob@" & domain() & ">"))
                                                                 a.Add(c.sende("DATA"))
                                                                 c.schreibe("Subject: Test" & vbCrLf & vbCrLf & "Hallo Bob" & vbCrLf)
                                                                 ' The pause makes the end dot below arrive in a
                                                                 ' packet of its own, so the server must find the end
                                                                 ' mark across separate reads.
                                                                 Threading.Thread.Sleep(500)
                                                                 a.Add(c.sende("."))
                                                                 a.Add(c.sende("QUIT"))
                                                             End Using
                                                             Return a
                                                         End Function)
        StringAssert.StartsWith("503", antworten(0))
        StringAssert.StartsWith("503", antworten(2))
        StringAssert.StartsWith("354", antworten(5))
        Assert.AreEqual("250 Mail queued", antworten(6))
        Assert.AreEqual(1, Directory.GetFiles(mailOrdner("bob"), "*.mail").Length)
    End Sub
End Class
