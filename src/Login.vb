' Password gate for the emailControll form. A match with its TextBox1 shows that form, as a window
' or only as a tray icon depending on RadioButton1, and then runs ladenZwei. A mismatch shows a
' warning and ends the program through schliesseForm.
Imports WindowsApplication1.namespaceSICHERUNG

Public Class Login


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click

        Try

            If Me.PasswordTextBox.Text.Trim = emailControll.TextBox1.Text.Trim Then
                If emailControll.RadioButton1.Checked = True Then
                    emailControll.Visible = True
                    emailControll.ShowInTaskbar = True
                    emailControll.BringToFront()
                Else
                    emailControll.NotifyIcon1.Visible = True
                End If
                emailControll.ladenZwei()
            Else
                Using Message_dialog As New class_message_dialog
                    Message_dialog.achtung("Das Kennwort stimmt nicht überein.")
                End Using
                ' schliesseForm executes End, so the process stops here and Me.Close is not
                ' reached.
                emailControll.schliesseForm()
            End If
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click

        Me.Close()
    End Sub

End Class
