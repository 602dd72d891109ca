Imports System.Net

<TestFixture> Public Class StartTests
    Inherits Grundlage

    ''' <summary>
    ''' A prepared start shows the main window at once, with its title and seven tabs.
    ''' </summary>
    <Test> Public Sub Hauptfenster_zeigt_sieben_Reiter()
        grundeinstellung()
        starte()
        Assert.AreEqual("ixriro_emailserver", fenster.Text)
        Assert.AreEqual(7, fenster.TabControl1.TabPages.Count)
        Assert.IsTrue(fenster.Visible)
    End Sub

    <Test> Public Sub Erster_Start_fragt_nach_der_Sprache()
        ' No grundeinstellung is called here, so this is a first start: the language form opens
        ' and the main window stays hidden.
        starte()
        pumpe(Function() Application.OpenForms.OfType(Of sprache).Any())
        Assert.AreEqual("Sprache/Language", Application.OpenForms.OfType(Of sprache).Single().Text)
        Assert.IsFalse(fenster.Visible)
    End Sub

    <Test> Public Sub Versteckt_laesst_nur_das_Symbol_im_Infobereich()
        ' With versteckt set, only the tray icon shows, yet the main grid is still built with its
        ' nine columns.
        grundeinstellung(versteckt:=True)
        starte()
        pumpe(Function() Not fenster.Visible)
        Assert.IsFalse(fenster.Visible)
        Assert.IsTrue(fenster.NotifyIcon1.Visible)
        Assert.IsNotNull(fenster.NotifyIcon1.Icon)
        Assert.AreEqual(9, fenster.DGV.ColumnCount)
    End Sub

    <Test> Public Sub Gespeicherte_Einstellungen_kommen_zurueck()
        grundeinstellung(crypt:=True)
        starte()
        ' Only the SMTP port and CheckBox_pop are changed by hand; every other value checked after
        ' the restart comes from grundeinstellung(crypt:=True) and must survive saving with
        ' Button6.
        fenster.TextBox7.Text = "2525"
        fenster.CheckBox_pop.Checked = True
        fenster.Button6.PerformClick()
        Assert.Contains("Daten wurden gespeichert.", meldungen)
        starteNeu()
        Assert.AreEqual(ordner & "\mail", fenster.TextBox2.Text)
        Assert.AreEqual(ordner & "\log", fenster.TextBox3.Text)
        Assert.AreEqual("127.0.0.1", fenster.TextBox5.Text)
        Assert.AreEqual("2525", fenster.TextBox7.Text)
        Assert.AreEqual(popPort.ToString, fenster.TextBox8.Text)
        Assert.IsTrue(fenster.email_crypt_ja.Checked)
        Assert.IsTrue(fenster.RadioButton1.Checked)
        Assert.IsTrue(fenster.CheckBox_pop.Checked)
        Assert.AreEqual("german", fenster.sprache)
    End Sub

    <Test> Public Sub Englische_Flagge_schaltet_die_Beschriftung_um()
        grundeinstellung()
        starte()
        Assert.AreEqual("Grundeinstellungen", fenster.TabPage1.Text)
        ' PictureBox10 switches to English, which is kept over a restart; PictureBox15 switches
        ' back to German.
        klick(fenster.PictureBox10)
        Assert.AreEqual("english", fenster.sprache)
        Assert.AreEqual("Basic settings", fenster.TabPage1.Text)
        Assert.AreEqual("Server settings", fenster.GroupBox2.Text)
        Assert.AreEqual("save all", fenster.Button6.Text)
        Assert.AreEqual("show", fenster.remindanzeigenToolStripMenuItem.Text)
        starteNeu()
        Assert.AreEqual("english", fenster.sprache)
        Assert.AreEqual("Basic settings", fenster.TabPage1.Text)
        klick(fenster.PictureBox15)
        Assert.AreEqual("Grundeinstellungen", fenster.TabPage1.Text)
        Assert.AreEqual("Email neu anlegen", fenster.ts_neu.Text)
    End Sub

    <Test> Public Sub Protokoll_und_Adressbuchpruefung_in_beiden_Sprachen()
        grundeinstellung()
        starte()
        ' Files of older days, laid out before and after today's, are not shown.
        Directory.CreateDirectory(fenster.TextBox3.Text)
        ' Names are emailserver_protokoll plus the date. Yesterday's file is written before
        ' today's lines and the files of 2 to 20 days back after them, so neither write order nor
        ' age can pull older lines into the list.
        File.WriteAllText(Path.Combine(fenster.TextBox3.Text, Now.AddDays(-1).ToString("'emailserver_protokoll'yyyy_MM_dd'.txt'")), "00:00:00_gestern")
        Using protokoll As New class_write_protokoll
            For i As Integer = 1 To 35
                protokoll.schreibeProtokoll("Zeile " & i)
            Next
        End Using
        For tag As Integer = 2 To 20
            File.WriteAllText(Path.Combine(fenster.TextBox3.Text, Now.AddDays(-tag).ToString("'emailserver_protokoll'yyyy_MM_dd'.txt'")), "00:00:00_vorher")
        Next
        fenster.TabControl1.SelectedTab = fenster.TabPage6
        ' Today's lines are listed newest first, and only 31 of them: Zeile 35 at the top down to
        ' Zeile 5 (35 - 5 + 1 = 31), so Zeile 1 to 4 are left out.
        Assert.AreEqual(31, fenster.ListBox1.Items.Count)
        ' Each entry is an eight-character time of digits and colons, an underscore, then the
        ' text.
        Assert.That(fenster.ListBox1.Items(0), Does.Match("^[0-9:]{8}_Zeile 35$"))
        Assert.That(fenster.ListBox1.Items(30), Does.Match("^[0-9:]{8}_Zeile 5$"))
        klick(fenster.PictureBox10)
        ' Leaving the tab and coming back reloads the list, so the new line shows at the top.
        fenster.TabControl1.SelectedTab = fenster.TabPage1
        Using protokoll As New class_write_protokoll
            protokoll.schreibeProtokoll("Zeile 36")
        End Using
        fenster.TabControl1.SelectedTab = fenster.TabPage6
        StringAssert.EndsWith("_Zeile 36", fenster.ListBox1.Items(0))
        ' An empty domain field blocks the address-book tab: the English warning appears and the
        ' first tab is selected again.
        fenster.TextBox6.Text = ""
        fenster.TabControl1.SelectedTab = fenster.TabPage2
        pumpe(Function() meldungen.Count > 0)
        Assert.Contains("You select a valid domain, please.", meldungen)
        Assert.AreEqual(0, fenster.TabControl1.SelectedIndex)
    End Sub

    <Test> Public Sub ServerIP_gibt_den_erkannten_Namen()
        grundeinstellung()
        starte()
        ' The name is cleared only after the lookup at start has filled it, so the check below
        ' sees Button2's result.
        pumpe(Function() fenster.TextBox6.Text <> "")
        fenster.TextBox6.Text = ""
        fenster.TextBox5.Text = "127.0.0.1"
        fenster.Button2.PerformClick()
        pumpe(Function() fenster.TextBox6.Text <> "")
        ' The expected name is what Dns resolves for the loopback address on this machine.
        Assert.AreEqual(Dns.GetHostEntry(IPAddress.Loopback).HostName, fenster.TextBox6.Text)
        Assert.IsFalse(fenster.Panel1.Visible)
        starteNeu()
        pumpe(Function() fenster.TextBox6.Text <> "")
        Assert.AreEqual(Dns.GetHostEntry(IPAddress.Loopback).HostName, fenster.TextBox6.Text)
    End Sub

    <Test> Public Sub Adminpasswort_oeffnet_das_Fenster_mit_Adressbuch()
        grundeinstellung()
        starteMitAdressen("alice")
        ' TextBox1 and Button1 set the admin password; from the next start a Login form comes
        ' first, and the address book stays empty until the password is given.
        fenster.TextBox1.Text = "chef"
        fenster.Button1.PerformClick()
        starteNeu()
        pumpe(Function() Application.OpenForms.OfType(Of Login).Any())
        Dim anmelden As Login = Application.OpenForms.OfType(Of Login).Single()
        Assert.IsFalse(fenster.Visible)
        Assert.AreEqual(0, fenster.DGV.RowCount)
        anmelden.PasswordTextBox.Text = "chef"
        anmelden.OK.PerformClick()
        pumpe(Function() True)
        Assert.IsTrue(fenster.Visible)
        ' Column 4 of the first row holds the mailbox name alice.
        Assert.AreEqual("alice", fenster.DGV(4, 0).Value)
    End Sub
End Class
