''' <summary>
''' Lets the user pick German or English. Shown copies two flag images from emailControll, and a
''' click on one applies that language through class_schrift_sprachen and closes the form.
''' FormClosing falls back to German when no language has been set yet, then makes emailControll
''' visible again, so every close path returns to that form.
''' </summary>
Public Class sprache

    Private Sub sprache_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An empty sprache means no choice was ever stored, so German becomes the default.
        If emailControll.sprache = "" Then
            getGerman()
        End If
        emailControll.Visible = True
    End Sub

    Private Sub sprache_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.PictureBox1.Image = emailControll.PictureBox15.Image
        Me.PictureBox2.Image = emailControll.PictureBox10.Image
        Me.PictureBox1.Cursor = Cursors.Hand
        Me.PictureBox2.Cursor = Cursors.Hand
        Using schriftSprachen As New class_schrift_sprachen(emailControll)
            schriftSprachen.setSprachIcon(emailControll.sprache)
        End Using
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        getGerman()
        Close()
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        getEnglish()
        Close()
    End Sub

    ''' <summary>
    ''' Does nothing when German is already active. Otherwise it applies the texts and icon first
    ''' and stores the choice afterwards, so the check and the stored value stay consistent.
    ''' </summary>
    Sub getGerman()
        If emailControll.sprache = "german" Then
        Else
            Using schriftSprachen As New class_schrift_sprachen(emailControll)
                schriftSprachen.setGerman(0)
                schriftSprachen.setSprachIcon("german")
            End Using
            emailControll.sprache = "german"
        End If
    End Sub
    Sub getEnglish()
        If emailControll.sprache = "english" Then
        Else
            Using schriftSprachen As New class_schrift_sprachen(emailControll)
                schriftSprachen.setUK(0)
                schriftSprachen.setSprachIcon("english")
            End Using
            emailControll.sprache = "english"
        End If
    End Sub


End Class
