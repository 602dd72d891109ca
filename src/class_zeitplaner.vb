''' <summary>
''' Schedule of the www-Connect tab: fills the von/bis boxes of weekday and hour, and starts a sync
''' when the account is filled in and either "...-Sync immer" is ticked or now lies in the schedule.
''' </summary>
Public Class class_zeitplaner
    Implements IDisposable

    ' Sunday first, as DayOfWeek counts.
    Private tageDeutsch() As String = {"Sonntag", "Montag", "Dienstag", "Mittwoch", "Donnerstag", "Freitag", "Samstag"}
    Private tageEnglisch() As String = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}

    Public Sub createBoxenPOP(ByVal tagVon, ByVal zeitVon, ByVal tagBis, ByVal zeitBis)
        With emailControll
            createBoxen(.emailsyncpop_wtvon, .emailsyncpop_zeitvon, .emailsyncpop_wtbis, .emailsyncpop_zeitbis, tagVon, zeitVon, tagBis, zeitBis)
        End With
    End Sub

    Public Sub createBoxenSMTP(ByVal tagVon, ByVal zeitVon, ByVal tagBis, ByVal zeitBis)
        With emailControll
            createBoxen(.emailsyncsmtp_wtvon, .emailsyncsmtp_zeitvon, .emailsyncsmtp_wtbis, .emailsyncsmtp_zeitbis, tagVon, zeitVon, tagBis, zeitBis)
        End With
    End Sub

    ''' <summary>
    ''' The day boxes get "an", "aus" and the weekdays in the window's language, the hour boxes
    ''' "an", "aus" and 00 to 23. All boxes are filled before a value is chosen, since the
    ''' TextChanged handlers set the partner box.
    ''' </summary>
    Private Sub createBoxen(ByVal wtVon As ComboBox, ByVal zVon As ComboBox, ByVal wtBis As ComboBox, ByVal zBis As ComboBox, ByVal tagVon As String, ByVal zeitVon As String, ByVal tagBis As String, ByVal zeitBis As String)
        Dim tage() As String = tageDeutsch
        If emailControll.sprache = "english" Then tage = tageEnglisch
        For Each box As ComboBox In New ComboBox() {wtVon, zVon, wtBis, zBis}
            box.Items.Clear()
            box.Items.Add("an")
            box.Items.Add("aus")
        Next
        For Each tag As String In tage
            wtVon.Items.Add(tag)
            wtBis.Items.Add(tag)
        Next
        For stunde As Integer = 0 To 23
            zVon.Items.Add(stunde.ToString("00"))
            zBis.Items.Add(stunde.ToString("00"))
        Next
        wtVon.SelectedItem = tagVon
        zVon.SelectedItem = zeitVon
        wtBis.SelectedItem = tagBis
        zBis.SelectedItem = zeitBis
    End Sub

    Public Sub checkOnlinePOP()
        With emailControll
            If .checkFormularPop() = True And (.emailsyncpop_on.Checked = True Or imZeitplan(.emailsyncpop_wtvon.Text, .emailsyncpop_zeitvon.Text, .emailsyncpop_wtbis.Text, .emailsyncpop_zeitbis.Text)) Then
                .emailsyncpop_last.Text = Now.ToString("dd.MM.yyyy HH:mm:ss")
                .sync_pop_www()
            End If
        End With
    End Sub

    Public Sub checkOnlineSMTP()
        With emailControll
            If .checkFormularSmtp() = True And (.emailsyncsmtp_on.Checked = True Or imZeitplan(.emailsyncsmtp_wtvon.Text, .emailsyncsmtp_zeitvon.Text, .emailsyncsmtp_wtbis.Text, .emailsyncsmtp_zeitbis.Text)) Then
                .emailsyncsmtp_last.Text = Now.ToString("dd.MM.yyyy HH:mm:ss")
                .sync_smtp_www()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Now lies within the von-bis days and hours; a box on "an" sets no limit, "aus" never fits.
    ''' </summary>
    Private Function imZeitplan(ByVal tagVon As String, ByVal zeitVon As String, ByVal tagBis As String, ByVal zeitBis As String) As Boolean
        Dim tage As New List(Of String)(tageDeutsch)
        tage.AddRange(tageEnglisch)
        Dim tagOK As Boolean = tagVon = "an" OrElse tagBis = "an" OrElse _
            imBereich(tage.IndexOf(tagVon) Mod 7, tage.IndexOf(tagBis) Mod 7, Now.DayOfWeek, tage.Contains(tagVon) And tage.Contains(tagBis))
        Dim zeitOK As Boolean = zeitVon = "an" OrElse zeitBis = "an" OrElse _
            imBereich(Val(zeitVon), Val(zeitBis), Now.Hour, IsNumeric(zeitVon) And IsNumeric(zeitBis))
        Return tagOK And zeitOK
    End Function

    ''' <summary>
    ''' von to bis, both included; a von after bis runs over the end, e.g. Friday to Monday.
    ''' </summary>
    Private Function imBereich(ByVal von As Integer, ByVal bis As Integer, ByVal jetzt As Integer, ByVal gueltig As Boolean) As Boolean
        If gueltig = False Then Return False
        If von <= bis Then Return von <= jetzt And jetzt <= bis
        Return jetzt >= von Or jetzt <= bis
    End Function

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
