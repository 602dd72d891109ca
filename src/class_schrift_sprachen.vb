''' <summary>
''' Puts the captions of the main window in German, as the designer has them, or in English, and
''' shows the active language's flag.
''' </summary>
Public Class class_schrift_sprachen
    Implements IDisposable

    ''' <summary>
    ''' The window whose controls and ToolStrip1 and ContextMenuStrip1 items receive the captions;
    ''' its sprache field also receives the chosen language word.
    ''' </summary>
    Private form As emailControll

    ' Control name|German|English
    Private texte() As String = { _
        "TabPage1|Grundeinstellungen|Basic settings", "TabPage2|Adressbuch|Address book", _
        "TabPage3|Kontroll-Center|Control center", "TabPage7|www-Connect|www-Connect", _
        "TabPage6|Protokoll|Log", "TabPage5|Empfohlene Einstellung|Recommended settings", _
        "TabPage4|Hilfe/Info|Help/Info", "Button8|Programm beenden|Exit program", _
        "GroupBox6|Start|Start", "CheckBox_pop|POP3 autom|POP3 auto", "CheckBox_smtp|SMTP autom|SMTP auto", _
        "RadioButton2|versteckt|hidden", "RadioButton1|normal|normal", "Button6|alles speichern|save all", _
        "GroupBox9|Emails verschlüsselt ablegen|Store emails encrypted", "email_crypt_nein|nein|no", _
        "email_crypt_ja|ja|yes", "GroupBox8|Pfad für Protokolldateien|Path for log files", _
        "Button5|Pfad suchen|Browse", "GroupBox7|Pfad für Emailablage|Path for emails", "Button4|Pfad suchen|Browse", _
        "Label2|Mit folgenden Email-Clients getestet:|Tested with these email clients:", _
        "GroupBox3|PORTS|PORTS", "Button3|speichern|save", "GroupBox2|Servereinstellungen|Server settings", _
        "Button2|speichern|save", "Label6|Erkannter Name (wird für die Email verwendet)|Detected name (used for the email)", _
        "Label5|ServerIP:|Server IP:", "GroupBox1|Adminzugang (0ptional)|Admin access (optional)", _
        "Button1|speichern|save", "Label1|Passwort:|Password:", "ts_neu|Email neu anlegen|New email", _
        "GroupBox13|gesperrte Emails|blocked emails", "GroupBox12|Email sperren|Block email", "Button7|sperren|block", _
        "GroupBox11|SMTP-Verbindungen seit Start|SMTP connections since start", _
        "GroupBox10|POP-Verbindungen seit Start|POP connections since start", _
        "emailsyncpop_on|POP-Sync immer|POP sync always", "emailsyncsmtp_on|SMTP-Sync immer|SMTP sync always", _
        "GroupBox17|POP/IMAP -Synchronisation|POP/IMAP synchronisation", _
        "Label34|Synchronisations-Interval in Sek.:|Sync interval in sec.:", "Label17|bis:|to:", "Label30|von:|from:", _
        "Label33|letzter Synchron:|last sync:", "GroupBox14|SMTP -Synchronisation|SMTP synchronisation", _
        "Label31|bis:|to:", "Label32|von:|from:", "Label29|letzter Synchron:|last sync:", _
        "Label25|Synchronisations-Interval in Sek.:|Sync interval in sec.:", _
        "RichTextBox3|Erst 'speichern' dann 'TEST'. Das Resultat wird in einem Fenster dargestellt.|First 'save', then 'TEST'. The result is shown in a window.", _
        "Label24|eMail-Server:|eMail server:", "Label16|( voreingestellt 110/143 )|( default 110/143 )", _
        "Label19|eMail-Port:|eMail port:", "emailspeicherpop|speichern|save", _
        "Label20|eMail des Postfachs:|eMail of the mailbox:", "Label21|Anmelde-Name:|Login name:", _
        "Label22|Anmelde-Kennwort:|Login password:", "Label26|eMail des Postfachs:|eMail of the mailbox:", _
        "Label27|Anmelde-Name:|Login name:", "Label28|Anmelde-Kennwort:|Login password:", _
        "emailspeichersmtp|speichern|save", "Label23|eMail-Server-SMTP:|eMail server SMTP:", _
        "Label18|eMail-Port-SMTP:|eMail port SMTP:", "Label15|( voreingestellt 25 )|( default 25 )", _
        "GroupBox5|Empfohlene Einstellung der Email-Clients|Recommended settings of the email clients", _
        "Label11|an:|to:", "Label3|Mit folgenden Email-Clients getestet:|Tested with these email clients:", _
        "Label14|mailhost.example bittet um etwas Geduld|mailhost.example asks for a little patience", _
        "remindanzeigenToolStripMenuItem|anzeigen|show", "ProgrammBeendenToolStripMenuItem|programm beenden|exit program"}

    ''' <summary>
    ''' Must be the live window, since every caption and image is set on it directly.
    ''' </summary>
    Sub New(ByVal formI As emailControll)
        form = formI
    End Sub

    ''' <summary>
    ''' n is 1 when the saved language is applied at start; with 0 the user picked it, and the
    ''' choice is saved with the basic settings.
    ''' </summary>
    Public Sub setGerman(ByVal n As Integer)
        ' Column 1 of each texte row is German, and "german" is the word setSprachIcon tests.
        setzeTexte(1, "german", n)
    End Sub

    Public Sub setUK(ByVal n As Integer)
        ' Column 2 is English; "english" is also the word class_zeitplaner checks to pick English
        ' weekday names.
        setzeTexte(2, "english", n)
    End Sub

    ''' <summary>
    ''' For each row, looks up the name before the first "|" among all child controls at any depth
    ''' and among the top-level items of both menus, and gives every match the text of the chosen
    ''' column; a name found nowhere is skipped. For example, "Button6|alles speichern|save all"
    ''' with spalte 2 sets Button6 to "save all".
    ''' </summary>
    Private Sub setzeTexte(ByVal spalte As Integer, ByVal sprache As String, ByVal n As Integer)
        For Each zeile As String In texte
            ' No caption may contain "|" itself, since that would shift the later columns.
            Dim teil() As String = zeile.Split("|"c)
            ' With True, Find also searches nested containers such as tab pages and group boxes.
            For Each c As Control In form.Controls.Find(teil(0), True)
                c.Text = teil(spalte)
            Next
            ' With False, Find searches only the strip's top-level items, so items inside
            ' drop-downs are not found.
            For Each item As ToolStripItem In form.ToolStrip1.Items.Find(teil(0), False)
                item.Text = teil(spalte)
            Next
            For Each item As ToolStripItem In form.ContextMenuStrip1.Items.Find(teil(0), False)
                item.Text = teil(spalte)
            Next
        Next
        ' Set before the save below, so the new word is already in place when the settings are
        ' written.
        form.sprache = sprache
        ' Only a choice made by the user (n = 0) is saved; with n = 1 at start the settings file
        ' is not written.
        If n = 0 Then
            Using neu = New class_speicher_grund
                neu.saveGrundeinstellung()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The active language's flag and the other's off image, from ImageList1.
    ''' </summary>
    Public Sub setSprachIcon(ByVal sprache As String)
        ' Any other word leaves both pictures unchanged, and a key missing from ImageList1 yields
        ' Nothing, which clears that picture.
        If sprache = "german" Then
            form.PictureBox15.Image = form.ImageList1.Images("de.png")
            form.PictureBox10.Image = form.ImageList1.Images("gb_off.jpg")
        End If
        If sprache = "english" Then
            form.PictureBox15.Image = form.ImageList1.Images("de_off.jpg")
            form.PictureBox10.Image = form.ImageList1.Images("gb.png")
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
