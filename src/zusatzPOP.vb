''' <summary>
''' Loads and saves the POP mail-account form on emailControll as one pipe-separated record, stored
''' through class_save_read. saveFormular trims the text boxes and joins twelve fields: six
''' free-text values, the sync flag, four schedule values and the last-sync text. loadFormular reads
''' the record back, unmasks the first six fields, sets the checkbox and rebuilds the schedule boxes
''' through class_zeitplaner. Both methods read and write the shared form controls directly, so the
''' form must exist before either is called.
''' </summary>
Public Class zusatzPOP
    Implements IDisposable

    Public Sub loadFormular()
        Dim inhalt As String = ""
        Using eb_ini As New class_save_read
            inhalt = eb_ini.leseIniKomplett(emailControll.savePfadWWWServerPop)
        End Using

        ' An empty file leaves every control unchanged.
        If inhalt <> "" Then

            ' Fields are split on "|"; saveFormular masks a "|" inside a value.
            Dim ini_werte() As String = inhalt.Split("|"c)
            emailControll.emailserverpop.Text = class_save_read.demaskiereTrenner(ini_werte(0))
            emailControll.emailportpop.Text = class_save_read.demaskiereTrenner(ini_werte(1))
            emailControll.emailanmeldenamepop.Text = class_save_read.demaskiereTrenner(ini_werte(2))
            emailControll.emailkennwortpop.Text = class_save_read.demaskiereTrenner(ini_werte(3))
            emailControll.emailemailpop.Text = class_save_read.demaskiereTrenner(ini_werte(4))
            emailControll.emailsyncpop_inteval.Text = class_save_read.demaskiereTrenner(ini_werte(5))

            ' CBool parses the True/False text that Checked.ToString writes in saveFormular.
            emailControll.emailsyncpop_on.Checked = CBool(ini_werte(6))

            ' A record saved with sync on disables GroupBox17. An off value leaves the group's
            ' state as it was.
            If emailControll.emailsyncpop_on.Checked = True Then
                emailControll.GroupBox17.Enabled = False
            End If

            'alte Werte her laden

            If ini_werte.Length = 7 Then
                ' A seven-field record has no schedule values, so the boxes get a fixed Sunday 00
                ' to Sunday 00 default, with the day name in the UI language.
                Using meineklasseZ As New class_zeitplaner
                    If emailControll.sprache = "english" Then
                        meineklasseZ.createBoxenPOP("Sunday", "00", "Sunday", "00")
                    Else
                        meineklasseZ.createBoxenPOP("Sonntag", "00", "Sonntag", "00")
                    End If

                End Using
            Else
                ' Field 11 is the last-sync text, the final one of the twelve fields that
                ' saveFormular writes.
                emailControll.emailsyncpop_last.Text = ini_werte(11)

                Using meineklasseZ As New class_zeitplaner
                    meineklasseZ.createBoxenPOP(ini_werte(7), ini_werte(8), ini_werte(9), ini_werte(10))
                End Using
            End If

        End If
    End Sub

    Public Sub saveFormular()

        Dim zusam As String = class_save_read.maskiereTrenner(emailControll.emailserverpop.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailportpop.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailanmeldenamepop.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailkennwortpop.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailemailpop.Text.Trim) & "|" & _
        class_save_read.maskiereTrenner(emailControll.emailsyncpop_inteval.Text.Trim) & "|" & _
        emailControll.emailsyncpop_on.Checked.ToString & "|" & _
        emailControll.emailsyncpop_wtvon.Text & "|" & _
        emailControll.emailsyncpop_zeitvon.Text & "|" & _
        emailControll.emailsyncpop_wtbis.Text & "|" & _
        emailControll.emailsyncpop_zeitbis.Text & "|" & _
        emailControll.emailsyncpop_last.Text.Trim


        Using kl_sp As New class_save_read
            ' On a failed write the method returns without showing the success message.
            If kl_sp.schreibeIniKomplett(emailControll.savePfadWWWServerPop, zusam) = False Then
                Exit Sub
            End If
        End Using

        ' The message defaults to German and switches only when sprache is exactly "english".
        Dim meldung As String = "Speicherung war erfolgreich."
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
