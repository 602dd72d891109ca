''' <summary>
''' The window sync_smtp_www opens: sends each mail waiting in the "sendewww" folder of the mail
''' path through the SMTP account of the www-Connect tab, then closes.
''' </summary>
Public Class class_sendSMTP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A sent mail's file is removed; one that failed stays for the next run.
    ''' </summary>
    Public Sub startSendeMail()
        Dim ordner As New IO.DirectoryInfo(emailControll.TextBox2.Text.Trim & "\sendewww")
        If ordner.Exists = True Then
            For Each datei As IO.FileInfo In ordner.GetFiles("*.mail")
                Dim senden As container_smtp
                Using inhalt As New class_emailinhalt3
                    inhalt.extract(datei.FullName)
                    senden = New container_smtp(emailControll.emailserversmtp.Text.Trim, emailControll.emailportsmtp.Text.Trim, _
                        emailControll.emailanmeldenamesmtp.Text.Trim, emailControll.emailkennwortsmtp.Text.Trim, _
                        inhalt.email_von, inhalt.email_an, datei.FullName)
                End Using
                If sendeMail(senden) = True Then datei.Delete()
            Next
        End If
        Me.Close()
    End Sub

    Private Function sendeMail(ByVal senden As container_smtp) As Boolean
        Try
            Dim an As String = senden.email_an
            If an.IndexOf("<") > -1 Then an = an.Substring(an.IndexOf("<") + 1).Split(">"c)(0)
            Dim text As String
            Using lesen As New class_save_read
                If senden.email_pfad.IndexOf("_n.mail") > -1 Then text = lesen.leseIniK(senden.email_pfad) Else text = lesen.leseIniK_Crypt(senden.email_pfad)
            End Using
            ' The file holds the DATA part as it came in, ending with CRLF.CRLF.
            If text.EndsWith(vbCrLf & "." & vbCrLf) = False Then text &= vbCrLf & "." & vbCrLf
            Using verbindung As New class_zusatz
                If verbindung.anmeldenSMTP(senden.smtp_server, senden.smtp_port, senden.smtp_anmeldename, senden.smtp_kennwort) = False Then Return False
                If verbindung.befehl("MAIL FROM:<" & senden.email_von & ">").StartsWith("250") = False Then Return False
                If verbindung.befehl("RCPT TO:<" & an & ">").StartsWith("25") = False Then Return False
                If verbindung.befehl("DATA").StartsWith("354") = False Then Return False
                Dim gesendet As Boolean = verbindung.befehl(text.Substring(0, text.Length - 2)).StartsWith("250")
                verbindung.befehl("QUIT")
                Return gesendet
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
