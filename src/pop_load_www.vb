''' <summary>
''' Downloads every message from a POP3 mailbox on a worker thread and hands each saved file to
''' every user folder, keeping a backup copy. Shown, or Button1, builds the user list and folders,
''' then starts popNachrichten.start on a new thread. Its POPS events come back through addText and
''' SetText on the UI thread, where each announced "p:" path goes into pfadSL and "C:QUIT" sets
''' allesUebertragen. The timer polls until the transfer is finished and every announced file
''' exists, copies each file to every user folder and to the backup folder, deletes it and closes
''' the form.
''' </summary>
Public Class pop_load_www

    Delegate Sub SetTextCallback_base(ByVal [text_base] As String)

    ''' <summary>
    ''' Read from the other form's text box when this form is created, so later edits to that text
    ''' box do not apply to it.
    ''' </summary>
    Private pfadMail As String = WindowsApplication1.emailControll.TextBox2.Text.Trim
    Private pfadSave As String = pfadMail + "\loadwww"
    Private pfadSaveSi As String = pfadMail + "\loadwww_sicherung"

    Private crypt As Boolean = False

    ''' <summary>
    ''' Keys are the full paths announced with "p:". A second Add of the same path throws, and
    ''' SetText reports that.
    ''' </summary>
    Private pfadSL As New SortedList
    ''' <summary>
    ''' Only the keys are used, as user folder names. The values are not read.
    ''' </summary>
    Private user As New SortedList

    Private allesUebertragen As Boolean = False
    Private alleVorhanden As Boolean = False


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try

            user.Clear()
            For i As Integer = 0 To WindowsApplication1.emailControll.DGV.RowCount - 1
                user.Add(WindowsApplication1.emailControll.DGV.Item(4, i).Value, Now)
            Next
            ' crypt is only ever switched on, so once set it stays True for this form.
            If WindowsApplication1.emailControll.email_crypt_ja.Checked = True Then crypt = True
            pfadSL = New SortedList

            Dim dir As New IO.DirectoryInfo(pfadSave)
            If dir.Exists = False Then
                dir.Create()
            End If
            dir = New IO.DirectoryInfo(pfadSaveSi)
            If dir.Exists = False Then
                dir.Create()
            End If

            ' The port is passed as text and converted by the constructor.
            Dim p As popNachrichten = New popNachrichten(WindowsApplication1.emailControll.emailserverpop.Text.Trim, WindowsApplication1.emailControll.emailportpop.Text.Trim, WindowsApplication1.emailControll.emailanmeldenamepop.Text.Trim, WindowsApplication1.emailControll.emailkennwortpop.Text.Trim, pfadSave, crypt)


            ' The handler runs on the worker thread, so SetText has to marshal to the UI thread.
            AddHandler p.POPS, AddressOf Me.addText

            Dim th As Threading.Thread = New Threading.Thread(AddressOf p.start)
            th.Start()

        Catch ex As Exception
            MsgBox("start pop_load_www " + ex.Message)
        End Try
    End Sub
    Sub AddCounter(ByVal e As class_statistikPOP3)
    End Sub
    Sub addText(ByVal e As args)
        SetText(e.message)
    End Sub

    Private Sub SetText(ByVal [text_base] As String)

        ' The window closes itself once all is copied, while the fetch may still report.
        If Me.IsDisposed Then Exit Sub
        Try

            ' InvokeRequired vergleicht den Thread-ID des Aufrufers mit dem 
            ' Thread-ID des Controls. Wenn diese verschieden sind, wird
            ' InvokeRequired true zurückgeben. 


            If Me.ListBox1.InvokeRequired Then


                Dim d As New SetTextCallback_base(AddressOf SetText)

                ' Invoke blocks the worker until the UI thread has handled the message, so a "p:"
                ' path is in pfadSL before its file is written.
                Me.Invoke(d, New Object() {[text_base]})
            Else
                If text_base.ToString.IndexOf("p:") = 0 Then
                    pfadSL.Add(text_base.Substring(2), Now)
                ElseIf text_base.ToString.IndexOf("C:QUIT") = 0 Then
                    allesUebertragen = True
                    If pfadSL.Count = 0 Then Me.Close()

                End If
                Me.ListBox1.Items.Add(text_base)

            End If

        Catch ex As Exception
            MsgBox("f3 " + ex.StackTrace.ToString)
        End Try

    End Sub


    Private Sub timer_checkAllFiles_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_checkAllFiles.Tick
        Try

            ListBox2.Items.Clear()
            Dim anzahl As Integer = 0
            For Each datei As String In pfadSL.Keys
                Dim f As IO.FileInfo = New IO.FileInfo(datei)
                If f.Exists = True Then anzahl += 1

                ' Once all announced files exist the flag stays True for later ticks.
                If pfadSL.Count = anzahl Then alleVorhanden = True
                ListBox2.Items.Add(datei + " " + allesUebertragen.ToString + " " + alleVorhanden.ToString)
                ListBox2.Items.Add(pfadSL.Count.ToString + " = " + anzahl.ToString)

            Next
            ' The timer stops first, so this copying runs at most once.
            If allesUebertragen = True And alleVorhanden.ToString = True Then

                timer_checkAllFiles.Enabled = False
                For Each datei As String In pfadSL.Keys
                    Dim dateiName As String = datei.Substring(datei.LastIndexOf("\") + 1)
                    For Each s As String In user.Keys
                        Dim di As IO.DirectoryInfo
                        Dim ziel As String = datei.Substring(0, datei.LastIndexOf("\"))
                        ' The target is a sibling of the download folder: a file under M\loadwww
                        ' goes to M\<user>.
                        ziel = ziel.Substring(0, ziel.LastIndexOf("\")) + "\" + s
                        di = New IO.DirectoryInfo(ziel)
                        If di.Exists = False Then di.Create()
                        ziel = ziel + "\" + dateiName
                        ' File.Copy without overwrite throws if the target exists. The handler
                        ' then reports it, and the remaining files stay in place.
                        IO.File.Copy(datei, ziel)

                    Next

                    ' The backup copy is made after all user copies, and only then is the original
                    ' deleted.
                    IO.File.Copy(datei, pfadSaveSi + "\" + dateiName)
                    Dim p As IO.FileInfo = New IO.FileInfo(datei)

                    p.Delete()

                Next
                Me.Close()

            End If

        Catch ex As Exception
            MsgBox("check pop_load_www" + ex.StackTrace.ToString)
        End Try
    End Sub

    Private Sub pop_load_www_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Using gb As New getUser
                ' Unlike Button1, the user list here comes from getUser, and the fetch starts as
                ' soon as the form is shown.
                user = gb.getUser()
            End Using
            If WindowsApplication1.emailControll.email_crypt_ja.Checked = True Then crypt = True
            pfadSL = New SortedList

            Dim dir As New IO.DirectoryInfo(pfadSave)
            If dir.Exists = False Then
                dir.Create()
            End If
            dir = New IO.DirectoryInfo(pfadSaveSi)
            If dir.Exists = False Then
                dir.Create()
            End If

            Dim p As popNachrichten = New popNachrichten(WindowsApplication1.emailControll.emailserverpop.Text.Trim, WindowsApplication1.emailControll.emailportpop.Text.Trim, WindowsApplication1.emailControll.emailanmeldenamepop.Text.Trim, WindowsApplication1.emailControll.emailkennwortpop.Text.Trim, pfadSave, crypt)


            AddHandler p.POPS, AddressOf Me.addText

            Dim th As Threading.Thread = New Threading.Thread(AddressOf p.start)
            th.Start()

        Catch ex As Exception
            MsgBox("start pop_load_www " + ex.Message)
        End Try

    End Sub
End Class
