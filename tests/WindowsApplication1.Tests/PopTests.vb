Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Tests the program's POP3 server started from the window, and a second POP3 server run without a
''' window through FTPSession.
''' </summary>
<TestFixture> Public Class PopTests
    Inherits Grundlage

    ''' <summary>
    ''' bob's mailbox with a plain and a crypted mail, as the SMTP server stores them.
    ''' </summary>
    Private Sub starteMitPost()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        Using schreiben As New class_save_read
            ' The "_n" mail is written plain with schreibeIniK and the "_j" mail crypted with
            ' schreibeIniK_Crypt, so one session must read both kinds.
            schreiben.schreibeIniK(Path.Combine(mailOrdner("bob"), "20260101120000000_n.mail"), "Subject: eins" & vbCrLf & vbCrLf & "Erste Mail" & vbCrLf & "." & vbCrLf)
            schreiben.schreibeIniK_Crypt(Path.Combine(mailOrdner("bob"), "20260101120000001_j.mail"), "Subject: zwei" & vbCrLf & vbCrLf & "Zweite Mail" & vbCrLf & "." & vbCrLf)
        End Using
        ' PictureBox12 starts the POP3 server on popPort; TearDown clicks it again if it is still
        ' running.
        klick(fenster.PictureBox12)
    End Sub

    <Test> Public Sub Abholen_Auflisten_und_Loeschen()
        starteMitPost()
        Assert.IsTrue(fenster.actionPOP)
        ' The client blocks on ReadLine, so it runs on a task while pumpe keeps the window thread
        ' processing messages until it ends.
        Dim ergebnis As List(Of String) = imHintergrund(Function()
                                                            Dim a As New List(Of String)
                                                            Using c As New Zeilenclient(popPort)
                                                                a.Add(c.Gruss)
                                                                a.Add(c.sende("USER bob"))
                                                                a.Add(c.sende("PASS geheim"))
                                                                a.Add(c.sende("STAT"))
                                                                a.Add(c.sende("LIST"))
                                                                ' Each multi-line answer must be read up to its "."
                                                                ' line, or the next sende would return one of its
                                                                ' lines instead of the reply.
                                                                a.AddRange(c.bisPunkt())
                                                                a.Add(c.sende("UIDL"))
                                                                a.AddRange(c.bisPunkt())
                                                                a.Add(c.sende("RETR 1"))
                                                                a.AddRange(c.bisPunkt())
                                                                a.Add(c.sende("RETR 2"))
                                                                a.AddRange(c.bisPunkt())
                                                                a.Add(c.sende("DELE 1"))
                                                                a.Add(c.sende("RETR x"))
                                                                a.Add(c.sende("QUIT"))
                                                            End Using
                                                            Return a
                                                        End Function)
        StringAssert.StartsWith("+OK", ergebnis(0))
        ' Entries: 0 greeting, 1 USER, 2 PASS, 3 STAT; PASS already reports the count of two
        ' mails.
        StringAssert.StartsWith("+OK Wecome! 2 messages", ergebnis(2))
        StringAssert.StartsWith("+OK 2 ", ergebnis(3))
        ' UIDL lines end in the mail's file name, so the file name serves as the unique id.
        Assert.IsTrue(ergebnis.Any(Function(z) z.EndsWith(" 20260101120000000_n.mail")))
        Assert.IsTrue(ergebnis.Any(Function(z) z.EndsWith(" 20260101120000001_j.mail")))
        Assert.Contains("Erste Mail", ergebnis)
        Assert.Contains("Zweite Mail", ergebnis)
        Assert.Contains("+OK message 1 deleted.", ergebnis)
        ' A bad message number gets an error, and the session goes on.
        StringAssert.StartsWith("-Err", ergebnis(ergebnis.Count - 2))
        ' The last entry is the answer to QUIT.
        Assert.AreEqual("+OK bye", ergebnis.Last)
        Assert.IsFalse(meldungen.Any(Function(m) m.StartsWith("Fehler")))
        ' Only one .mail file remains once the session has ended, so DELE 1 took effect.
        Assert.AreEqual(1, Directory.GetFiles(mailOrdner("bob"), "*.mail").Length)
        ' The session row may appear after the client has already finished, so pumpe waits for it
        ' before reading its cells.
        pumpe(Function() fenster.DGV_pop.RowCount = 1)
        Assert.AreEqual("127.0.0.1", fenster.DGV_pop(0, 0).Value)
        Assert.AreEqual("bob", fenster.DGV_pop(1, 0).Value)
        Assert.AreEqual("1", fenster.DGV_pop(2, 0).Value)
        Assert.AreEqual("1", fenster.Label12.Text)
        ' The log goes to the log folder that grundeinstellung placed in the test folder.
        StringAssert.Contains("POP-Meldung 127.0.0.1/bob", File.ReadAllText(Directory.GetFiles(Path.Combine(ordner, "log"))(0)))
        klick(fenster.PictureBox12)
        Assert.IsFalse(fenster.actionPOP)
        ' After the stop click, portFrei can bind popPort again, so the server released its
        ' listener.
        Assert.IsTrue(portFrei(popPort))
    End Sub

    <Test> Public Sub Falsches_Passwort_und_APOP()
        starteMitPost()
        Dim ergebnis As List(Of String) = imHintergrund(Function()
                                                            Dim a As New List(Of String)
                                                            Using c As New Zeilenclient(popPort)
                                                                c.sende("USER bob")
                                                                ' USER is sent but its answer is not kept, so entry
                                                                ' 0 is the refused PASS.
                                                                a.Add(c.sende("PASS falsch"))
                                                            End Using
                                                            Using c As New Zeilenclient(popPort)
                                                                ' The stamp is cut from the greeting from "<" to ">"
                                                                ' inclusive; the digest is the lowercase hex MD5 of
                                                                ' stamp followed by password.
                                                                Dim stempel As String = c.Gruss.Substring(c.Gruss.IndexOf("<"), c.Gruss.IndexOf(">") - c.Gruss.IndexOf("<") + 1)
                                                                Dim digest As String = String.Concat(MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(stempel & "geheim")).Select(Function(b) b.ToString("x2")))
                                                                a.Add(c.sende("APOP bob " & digest))
                                                                ' A well-formed digest that does not match the stamp
                                                                ' is refused.
                                                                a.Add(c.sende("APOP bob 0123456789abcdef0123456789abcdef"))
                                                            End Using
                                                            Return a
                                                        End Function)
        StringAssert.StartsWith("-Err", ergebnis(0))
        StringAssert.StartsWith("+OK bob's maildrop has 2 messages", ergebnis(1))
        StringAssert.StartsWith("-Err", ergebnis(2))
        ' The clients above leave without QUIT; the server ends those sessions quietly.
        pumpe(Function() False, 2)
        Assert.IsFalse(meldungen.Any(Function(m) m.StartsWith("Fehler")))
    End Sub

    ''' <summary>
    ''' The second POP3 server: FTPSession accepts the clients, class_Client_popup answers them.
    ''' </summary>
    <Test> Public Sub Zweiter_POP3_Server_antwortet_nach_Protokoll()
        Dim mail As String = Path.Combine(ordner, "mail")
        Directory.CreateDirectory(Path.Combine(mail, "bob"))
        Using schreiben As New class_save_read
            ' The password holds a space; PASS succeeding below shows the whole rest of the line
            ' is taken as the password.
            schreiben.schreibeIniK_Crypt(Path.Combine(mail, "bob", "password.txt"), "Geh eim")
            schreiben.schreibeIniK(Path.Combine(mail, "bob", "20260101120000000_n.mail"), "Subject: eins" & vbCrLf & vbCrLf & "Erste Mail" & vbCrLf & "." & vbCrLf)
            schreiben.schreibeIniK(Path.Combine(mail, "bob", "20260101120000001_n.mail"), "Subject: zwei" & vbCrLf & vbCrLf & "Zweite Mail" & vbCrLf & "." & vbCrLf)
        End Using
        ' Port 0 lets the system pick a free port, read back once the listener has started.
        Dim hafen As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        hafen.Start()
        Dim server As New FTPSession(New class_uebergabeArgs(hafen, "test", New Collections.SortedList, New Collections.SortedList, mail, ordner, "False"))
        ' A background thread does not keep the test process alive if ProcessThread never returns.
        Dim serverThread As New Threading.Thread(AddressOf server.ProcessThread) With {.IsBackground = True}
        serverThread.Start()
        Dim port As Integer = CType(hafen.LocalEndpoint, Net.IPEndPoint).Port
        Dim a As List(Of String) = imHintergrund(Function()
                                                     Dim z As New List(Of String)
                                                     ' The first client connects and stays silent while
                                                     ' the second runs the whole session, so the server
                                                     ' has to answer a second connection while the first
                                                     ' is still open.
                                                     Using erster As New Zeilenclient(port), c As New Zeilenclient(port)
                                                         z.Add(c.Gruss)
                                                         z.Add(c.sende("USER bob"))
                                                         z.Add(c.sende("PASS Geh eim"))
                                                         z.Add(c.sende("LIST"))
                                                         z.AddRange(c.bisPunkt())
                                                         z.Add(c.sende("RETR 2"))
                                                         z.AddRange(c.bisPunkt())
                                                         z.Add(c.sende("DELE 1"))
                                                         z.Add(c.sende("STAT"))
                                                         z.Add(c.sende("QUIT"))
                                                     End Using
                                                     Return z
                                                 End Function)
        ' The listener is stopped only after both clients have closed.
        hafen.Stop()
        StringAssert.StartsWith("+OK <", a(0))
        Assert.AreEqual("+OK bob is known here.", a(1))
        StringAssert.StartsWith("+OK Wecome! 2 messages", a(2))
        StringAssert.StartsWith("+OK 2 messages", a(3))
        StringAssert.StartsWith("1 ", a(4))
        StringAssert.StartsWith("2 ", a(5))
        Assert.IsTrue(a.Any(Function(z) z.EndsWith(" Mail")))
        ' Counting from the end: DELE, then STAT, then QUIT.
        Assert.AreEqual("+OK message 1 deleted", a(a.Count - 3))
        ' STAT after DELE 1 counts the one remaining mail.
        StringAssert.StartsWith("+OK 1 ", a(a.Count - 2))
        Assert.AreEqual("+OK bye", a(a.Count - 1))
        Assert.AreEqual(1, Directory.GetFiles(Path.Combine(mail, "bob"), "*.mail").Length)
        ' No window was started here, so not a single message box may have appeared.
        CollectionAssert.IsEmpty(meldungen)
    End Sub
End Class
