''' <summary>
''' Drives the address-book tab of the real main window, started through Grundlage, by clicking
''' buttons, typing into DGV cells and clicking cells, then checks the grid, ComboBox1, the address
''' arrays and the files on disk. Message boxes are answered by Grundlage's timer and their texts
''' land in meldungen, so tests assert on prompts by text. starteNeu disposes every form and builds
''' the window again, so any assert after it checks what was read back from disk. In the grid,
''' column 4 holds the alias, 5 the address, 6 the password and column 8 deletes a row. The last
''' three tests call class_save_read, class_crypt and class_loadFile_asyncron directly, without a
''' window.
''' </summary>
<TestFixture> Public Class AdressbuchTests
    Inherits Grundlage

    <Test> Public Sub Ohne_Domain_wird_keine_Email_angelegt()
        ' grundeinstellung is not called, so no settings file exists and the new-row button is
        ' refused before any row is added.
        starte()
        fenster.ts_neu.PerformClick()
        Assert.Contains("Wählen Sie bitte zuerst die IP und Domain aus.", meldungen)
        Assert.AreEqual(0, fenster.DGV.RowCount)
    End Sub

    <Test> Public Sub Adressen_mit_Ordner_und_verschluesseltem_Passwort()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        ' The address is the alias, "@" and the domain read from TextBox6, which starteMitAdressen
        ' waited on.
        Assert.AreEqual("alice@" & domain(), fenster.DGV(5, 0).Value)
        Assert.AreEqual("bob@" & domain(), fenster.DGV(5, 1).Value)
        ' The grid masks the password with eight asterisks, while password.txt holds crypted text
        ' that only leseIniK_Crypt turns back into the plain value.
        Assert.AreEqual("********", fenster.DGV(6, 0).Value)
        Dim passwortDatei As String = Path.Combine(mailOrdner("alice"), "password.txt")
        Assert.IsTrue(Directory.Exists(mailOrdner("bob")))
        Assert.AreNotEqual("geheim", File.ReadAllText(passwortDatei))
        Using lesen As New class_save_read
            Assert.AreEqual("geheim", lesen.leseIniK_Crypt(passwortDatei))
        End Using
        ' A separator inside a value moves no field.
        tippe(6, 1, "geh|eim;;")
        ' After the restart the rows come only from the address file, so an intact second row
        ' proves the "|" and ";;" typed into its password were stored masked.
        starteNeu()
        Assert.AreEqual(2, fenster.DGV.RowCount)
        Assert.AreEqual("bob@" & domain(), fenster.DGV(5, 1).Value)
        Assert.AreEqual("********", fenster.DGV(6, 1).Value)
        ' ComboBox1 lists the addresses in row order.
        CollectionAssert.AreEqual(New String() {"alice@" & domain(), "bob@" & domain()}, fenster.ComboBox1.Items)
    End Sub

    <Test> Public Sub Sperren_und_Freigeben_bleibt_ueber_den_Neustart()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        fenster.ComboBox1.SelectedItem = "bob@" & domain()
        ' Button7 blocks the selected address: it leaves ComboBox1 and appears in column 2 of
        ' DGV_gesperrt.
        klick(fenster.Button7)
        CollectionAssert.AreEqual(New String() {"alice@" & domain()}, fenster.ComboBox1.Items)
        Assert.AreEqual("bob@" & domain(), fenster.DGV_gesperrt(2, 0).Value)
        starteNeu()
        Assert.AreEqual(1, fenster.DGV_gesperrt.RowCount)
        Assert.IsTrue(fenster.arrayEmailGesperrt.Contains("bob@" & domain()))
        ' Clicking column 4 of a blocked row releases it; after the next restart the address is
        ' back in ComboBox1 in its row position.
        zelleKlick(fenster.DGV_gesperrt, 4, 0)
        Assert.AreEqual(0, fenster.DGV_gesperrt.RowCount)
        starteNeu()
        CollectionAssert.AreEqual(New String() {"alice@" & domain(), "bob@" & domain()}, fenster.ComboBox1.Items)
    End Sub

    <Test> Public Sub Loeschen_entfernt_Ordner_Zeile_und_Adresse()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        ' Deleting row 0 removes its mail folder, its row and its address; the remaining row is
        ' renumbered, so column 0 now reads "1".
        zelleKlick(fenster.DGV, 8, 0)
        Assert.IsFalse(Directory.Exists(mailOrdner("alice")))
        Assert.AreEqual(1, fenster.DGV.RowCount)
        Assert.AreEqual("bob", fenster.DGV(4, 0).Value)
        Assert.AreEqual("1", fenster.DGV(0, 0).Value)
        Assert.IsFalse(fenster.arrayEmail.Contains("alice@" & domain()))
        CollectionAssert.AreEqual(New String() {"bob@" & domain()}, fenster.ComboBox1.Items)
    End Sub

    <Test> Public Sub Gesperrte_Adresse_verschwindet_beim_Loeschen_aus_der_Sperrliste()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        fenster.ComboBox1.SelectedItem = "alice@" & domain()
        klick(fenster.Button7)
        ' Deleting a blocked address also drops it from arrayEmailGesperrt and DGV_gesperrt.
        zelleKlick(fenster.DGV, 8, 0)
        Assert.IsFalse(fenster.arrayEmailGesperrt.Contains("alice@" & domain()))
        Assert.AreEqual(0, fenster.DGV_gesperrt.RowCount)
    End Sub

    <Test> Public Sub Aliaswechsel_fragt_und_verlangt_neues_Passwort()
        grundeinstellung()
        starteMitAdressen("alice", "bob")
        starteNeu()
        meldungen.Clear()
        ' Renaming a saved alias asks first, and Grundlage answers Yes; the folder is renamed, the
        ' address rebuilt and the password cell emptied.
        tippe(4, 1, "robert")
        Assert.IsTrue(meldungen.Any(Function(m) m.StartsWith("Der Eintrag ist bereits mit der Email 'bob@")))
        Assert.Contains("Sie müssen das Kennwort neu setzen", meldungen)
        Assert.IsFalse(Directory.Exists(mailOrdner("bob")))
        Assert.IsTrue(Directory.Exists(mailOrdner("robert")))
        Assert.AreEqual("robert@" & domain(), fenster.DGV(5, 1).Value)
        Assert.AreEqual("", fenster.DGV(6, 1).Value)
        ' An address added since the start is renamed in its own folder.
        fenster.ts_neu.PerformClick()
        tippe(4, 2, "carol")
        tippe(4, 2, "carla")
        ' The second rename moves the folder the first one created, so only the latest name
        ' remains.
        Assert.IsFalse(Directory.Exists(mailOrdner("carol")))
        Assert.IsTrue(Directory.Exists(mailOrdner("carla")))
        Assert.AreEqual("carla@" & domain(), fenster.DGV(5, 2).Value)
    End Sub

    <Test> Public Sub Unfertige_neue_Zeile_haelt_Speichern_und_Loeschen_nicht_auf()
        grundeinstellung()
        starteMitAdressen("anna", "bert")
        ' A new row whose Email cell is still empty stops no save and no delete.
        fenster.ts_neu.PerformClick()
        tippe(3, 0, "Anna")
        ' Column 8 on row 1 deletes the saved second row, so the unfinished new row moves up to
        ' index 1 and the save click on column 7 hits it.
        zelleKlick(fenster.DGV, 8, 1)
        zelleKlick(fenster.DGV, 7, 1)
        Assert.Contains("Der Eintrag wurde nicht gespeichert, da er nicht vollständig ist.", meldungen)
        ' The address file sits in the current folder, which Grundlage set to the test's own
        ' folder; entries are split by "|" and fields by ";;".
        Dim adressbuch As String = File.ReadAllText("ixriro_email_adress.ini")
        StringAssert.Contains(";;Anna;;", adressbuch)
        StringAssert.DoesNotContain("bert", adressbuch)
        zelleKlick(fenster.DGV, 8, 1)
        Assert.AreEqual(1, fenster.DGV.RowCount)
    End Sub

    <Test> Public Sub Leere_und_kurze_Zeilen_halten_das_Laden_nicht_auf()
        grundeinstellung()
        ' Four entries: two with every field empty, one with no ";;" at all, and one with alias
        ' and address; all four become rows, and only the last adds an address.
        File.WriteAllText("ixriro_email_adress.ini", "01.01.2026 12.00;;;;;;;;;;;;|01.01.2026 12.00;;;;;;;;;;;;|kaputt|01.01.2026 12.00;;;;;;bob;;bob@x;;;;|")
        starte()
        Assert.AreEqual(4, fenster.DGV.RowCount)
        Assert.AreEqual("bob@x", fenster.DGV(5, 3).Value)
        Assert.IsTrue(fenster.arrayEmail.Contains("bob@x"))
    End Sub

    <Test> Public Sub Alias_darf_nicht_aus_dem_Mailordner_fuehren()
        grundeinstellung()
        starteMitAdressen()
        fenster.ts_neu.PerformClick()
        ' ".." as a folder name would point at the mail folder's parent, so the alias is refused
        ' and no address is recorded.
        tippe(4, 0, "..")
        Assert.Contains("Der Alias '..' ist als Ordnername nicht zulässig.", meldungen)
        Assert.AreEqual(0, fenster.arrayEmail.Count)
    End Sub

    <Test> Public Sub Verschluesselte_Datei_kommt_mit_jedem_Zeichen_zurueck()
        Dim datei As String = Path.Combine(ordner, "x_j.mail")
        ' The text is a backslash, each printable ASCII character from code 32 to 126, then a lone
        ' "." line as closes a mail.
        Dim text As String = "\" & String.Concat(Enumerable.Range(32, 95).Select(Function(c) ChrW(c))) & vbCrLf & "." & vbCrLf
        Using neu As New class_save_read
            ' Fifty write-read rounds on one instance, each overwriting the same file, must each
            ' return the text unchanged.
            For versuch As Integer = 1 To 50
                neu.schreibeIniK_Crypt(datei, text)
                Assert.AreEqual(text, neu.leseIniK_Crypt(datei))
            Next
        End Using
        Using des As New class_crypt
            ' With False the result is returned directly, so crypt then decrypt gives back the
            ' input.
            Assert.AreEqual("geheim", des.crypt_decrypt2("decrypt", des.crypt_decrypt2("crypt", "geheim", False), False))
            des.crypt_decrypt2("crypt", "kennwort", True)
            ' With True the decrypt of an empty string still returns the value crypted just
            ' before, so that call's result is kept in the instance.
            Assert.AreEqual("kennwort", des.crypt_decrypt2("decrypt", "", True))
        End Using
    End Sub

    <Test> Public Sub Datei_wird_im_Hintergrund_gelesen_und_freigegeben()
        Dim datei As String = Path.Combine(ordner, "x.txt")
        File.WriteAllText(datei, "Hallo")
        Using laden As New class_loadFile_asyncron
            laden.start(datei)
            ' pumpe keeps the window thread working for up to five seconds until checkFertig is
            ' true; the first five buffer bytes are "Hallo".
            pumpe(Function() laden.checkFertig, 5)
            Assert.AreEqual("Hallo", Text.Encoding.ASCII.GetString(laden.LesePuffer, 0, 5))
        End Using
        ' Opening with FileShare.None fails while any other handle is open, so this line passes
        ' only if the loader released the file.
        Using alleine As New FileStream(datei, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        End Using
    End Sub

    <Test> Public Sub Passwortpruefung_fuer_PASS_und_APOP()
        Dim datei As String = Path.Combine(ordner, "password.txt")
        Using neu As New class_save_read
            neu.schreibeIniK_Crypt(datei, "geheim")
            Assert.IsTrue(neu.checkPerPASS(datei, "geheim"))
            Assert.IsFalse(neu.checkPerPASS(datei, "falsch"))
            ' A missing password file yields False instead of an exception.
            Assert.IsFalse(neu.checkPerPASS(Path.Combine(ordner, "fehlt.txt"), "geheim"))
            ' RFC 1939: MD5("<1896.697170952@dbc.mtview.ca.us>tanstaaf")
            neu.schreibeIniK_Crypt(datei, "tanstaaf")
            Assert.IsTrue(neu.checkPerAPOP("<1896.697170952@dbc.mtview.ca.us>", datei, "c4c9334bac560ecc979e58001b3e22fb"))
            ' The same digest fails once the stamp differs in a single digit, since the stamp is
            ' part of the hashed text.
            Assert.IsFalse(neu.checkPerAPOP("<1896.697170953@dbc.mtview.ca.us>", datei, "c4c9334bac560ecc979e58001b3e22fb"))
        End Using
    End Sub
End Class
