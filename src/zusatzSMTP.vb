''' <summary>
''' Saves and loads the SMTP account of the www-Connect tab, the twin of zusatzPOP.
''' </summary>
Public Class zusatzSMTP
    Implements IDisposable

    ''' <summary>
    ''' Fills the SMTP controls from the saved record; an empty record leaves them unchanged.
    ''' </summary>
    Public Sub loadFormular()
        ' The reader is disposed by the Using block before any control is touched, and with an
        ' empty result the check below leaves every control as it was.
        Dim inhalt As String = ""
        Using eb_ini As New class_save_read
            inhalt = eb_ini.leseIniKomplett(emailControll.savePfadWWWServerSmtp)
        End Using

        If inhalt <> "" Then
            ' Fields come back in the order saveFormular wrote them; fields 0 to 5 went through
            ' maskiereTrenner, so a "|" inside a value does not shift the later indexes, and
            ' demaskiereTrenner restores it.
            Dim ini_werte() As String = inhalt.Split("|"c)
            emailControll.emailserversmtp.Text = class_save_read.demaskiereTrenner(ini_werte(0))
            emailControll.emailportsmtp.Text = class_save_read.demaskiereTrenner(ini_werte(1))
            emailControll.emailanmeldenamesmtp.Text = class_save_read.demaskiereTrenner(ini_werte(2))
            emailControll.emailkennwortsmtp.Text = class_save_read.demaskiereTrenner(ini_werte(3))
            emailControll.emailemailsmtp.Text = class_save_read.demaskiereTrenner(ini_werte(4))
            emailControll.emailsyncsmtp_interval.Text = class_save_read.demaskiereTrenner(ini_werte(5))
            ' Field 6 was written raw by Checked.ToString, so it holds "True" or "False", which
            ' CBool reads back.
            emailControll.emailsyncsmtp_on.Checked = CBool(ini_werte(6))
            ' No Else branch re-enables GroupBox14, so with sync off the box keeps whatever
            ' Enabled state it already had.
            If emailControll.emailsyncsmtp_on.Checked = True Then
                emailControll.GroupBox14.Enabled = False
            End If
            ' Fields 7 to 11 were stored unmasked, so they are read without demaskiereTrenner.
            emailControll.emailsyncsmtp_last.Text = ini_werte(11)
            Using meineklasseZ As New class_zeitplaner
                ' The four schedule fields go to createBoxenSMTP in save order: wtvon, zeitvon,
                ' wtbis, zeitbis.
                meineklasseZ.createBoxenSMTP(ini_werte(7), ini_werte(8), ini_werte(9), ini_werte(10))
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Builds one "|"-joined record from the controls, writes it in a single call, and shows the
    ''' success message only when the write returned True.
    ''' </summary>
    Public Sub saveFormular()

        ' Field order must match the indexes in loadFormular: 0-6 settings, 7-10 schedule, 11 last
        ' sync.
        Dim zusam As String = class_save_read.maskiereTrenner(emailControll.emailserversmtp.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailportsmtp.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailanmeldenamesmtp.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailkennwortsmtp.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailemailsmtp.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailsyncsmtp_interval.Text.Trim) & "|" & _
        emailControll.emailsyncsmtp_on.Checked.ToString & "|" & _
        emailControll.emailsyncsmtp_wtvon.Text & "|" & _
        emailControll.emailsyncsmtp_zeitvon.Text & "|" & _
        emailControll.emailsyncsmtp_wtbis.Text & "|" & _
        emailControll.emailsyncsmtp_zeitbis.Text & "|" & _
        emailControll.emailsyncsmtp_last.Text.Trim

        Using kl_sp As New class_save_read
            ' A failed write ends the method before the message, so the user sees nothing from
            ' here.
            If kl_sp.schreibeIniKomplett(emailControll.savePfadWWWServerSmtp, zusam) = False Then
                Exit Sub
            End If
        End Using

        Dim meldung As String = "Speicherung war erfolgreich."
        ' Only the exact value "english" switches the text; any other language keeps the German
        ' message.
        If emailControll.sprache = "english" Then
            meldung = "Save successfully."
        End If
        Using info As New class_message_dialog
            info.info(meldung)
        End Using
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Nothing is owned here, so disposing releases nothing; the flag only records that
            ' Dispose ran.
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
