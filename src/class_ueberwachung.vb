' Builds and fills the grids and combo box of the form held in emailControll: one grid for SMTP
' traffic (von, nach, anzahl), one for POP traffic (IP, User, Anzahl), and one for blocked
' addresses with a "freigeben" button column. The form's dictionaries arrayEmail and
' arrayEmailGesperrt hold the state shared by all methods. sperreEmail moves an address from
' arrayEmail to arrayEmailGesperrt, and gebeEmailFrei moves it back. Each move updates the blocked
' grid and rebuilds ComboBox1, so the combo only offers addresses that are not blocked. The
' blocked grid's column order, fixed in erstelleDGVgesperrteEmail, gives the indices 0 (Nr), 1
' (time) and 2 (address) used when rows are written and removed. The single label la is a hover
' hint that the MouseHover handlers add and reposition, and cm_out removes.
Partial Public Class class_ueberwachung
    Implements IDisposable
    Dim posMouse As Point
    Dim la As New Label
    Private disposedValue As Boolean = False        ' To detect redundant calls
    '#################################################################################################
    Public Sub erstelleDGVsmtp()
        Try
            Dim colVon As DataGridViewTextBoxColumn
            Dim colNach As DataGridViewTextBoxColumn
            Dim colAnzahl As DataGridViewTextBoxColumn
            Dim breite As Integer = 0

            colVon = New DataGridViewTextBoxColumn
            colVon.Name = "von"
            colVon.DataPropertyName = "von"
            colVon.ReadOnly = True
            colVon.Resizable = DataGridViewTriState.False
            colVon.Width = 80
            breite += 80

            colAnzahl = New DataGridViewTextBoxColumn
            colAnzahl.Name = "anzahl"
            colAnzahl.DataPropertyName = "anzahl"
            colAnzahl.ReadOnly = True
            colAnzahl.Resizable = DataGridViewTriState.False
            colAnzahl.Width = 40
            breite += 40

            colNach = New DataGridViewTextBoxColumn
            colNach.Name = "nach"
            colNach.DataPropertyName = "nach"
            colNach.ReadOnly = True
            colNach.Resizable = DataGridViewTriState.False
            ' The "nach" column fills what DGV_smtp has left after the fixed columns, e.g. 400 - 80
            ' - 40 - 3 = 277.
            colNach.Width = emailControll.DGV_smtp.Width - breite - 3

            emailControll.DGV_smtp.Columns.Add(colVon)
            emailControll.DGV_smtp.Columns.Add(colNach)
            emailControll.DGV_smtp.Columns.Add(colAnzahl)

        Catch ex As Exception

        End Try
    End Sub
    '#################################################################################################
    Public Sub erstelleDGVpop()
        Try
            Dim colVon As DataGridViewTextBoxColumn
            Dim colNach As DataGridViewTextBoxColumn
            Dim colAnzahl As DataGridViewTextBoxColumn
            Dim breite As Integer = 0

            colVon = New DataGridViewTextBoxColumn

            colVon.Name = "IP"
            colVon.DataPropertyName = "ip"
            colVon.ReadOnly = True
            colVon.Resizable = DataGridViewTriState.False
            colVon.Width = 80
            breite += 80

            colAnzahl = New DataGridViewTextBoxColumn
            colAnzahl.Name = "Anzahl"
            colAnzahl.DataPropertyName = "anzahl"
            colAnzahl.ReadOnly = True
            colAnzahl.Resizable = DataGridViewTriState.False
            colAnzahl.Width = 40
            breite += 40

            colNach = New DataGridViewTextBoxColumn
            colNach.Name = "User"
            colNach.DataPropertyName = "user"
            colNach.ReadOnly = True
            colNach.Resizable = DataGridViewTriState.False
            ' Same layout as the SMTP grid, e.g. a 300-pixel DGV_pop gives User 300 - 120 - 3 =
            ' 177 pixels.
            colNach.Width = emailControll.DGV_pop.Width - breite - 3

            emailControll.DGV_pop.Columns.Add(colVon)
            emailControll.DGV_pop.Columns.Add(colNach)
            emailControll.DGV_pop.Columns.Add(colAnzahl)


        Catch ex As Exception

        End Try
    End Sub
    '#################################################################################################
    Public Sub erstelleDGVgesperrteEmail()
        Try
            Dim breite As Integer = 0
            Dim id As DataGridViewTextBoxColumn
            Dim zeit As DataGridViewTextBoxColumn
            Dim email As DataGridViewTextBoxColumn
            Dim bez As DataGridViewTextBoxColumn
            Dim button As DataGridViewButtonColumn

            id = New DataGridViewTextBoxColumn
            id.Name = "Nr"
            id.DataPropertyName = "Id"
            id.ReadOnly = True
            id.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            id.Resizable = DataGridViewTriState.False
            id.Width = 25
            breite += 25

            zeit = New DataGridViewTextBoxColumn
            zeit.Name = "gesperrt"
            zeit.DataPropertyName = "datum"
            zeit.ReadOnly = True
            zeit.Resizable = DataGridViewTriState.False
            zeit.Width = 95
            breite += 95

            email = New DataGridViewTextBoxColumn
            email.Name = "Email"
            email.DataPropertyName = "email"
            email.ReadOnly = True
            email.Resizable = DataGridViewTriState.False
            email.Width = 100
            breite += 100

            ' Bemerkung is the only column not set ReadOnly, so its cells can be edited in the
            ' grid.
            bez = New DataGridViewTextBoxColumn
            bez.Name = "Bemerkung"
            bez.DataPropertyName = "bemerkung"
            bez.Resizable = DataGridViewTriState.False

            button = New DataGridViewButtonColumn()
            button.HeaderText = ""
            button.Name = "freigeben"
            button.Text = "freigeben"
            button.Resizable = DataGridViewTriState.False
            button.Width = 80
            breite += 80

            ' The fixed columns take 25 + 95 + 100 + 80 = 300 pixels, so a 500-pixel grid leaves
            ' Bemerkung 500 - 300 - 3 = 197.
            bez.Width = emailControll.DGV_gesperrt.Width - breite - 3

            ' This add order fixes the column indices 0 to 4, which schreibeListeGesperrt and
            ' gebeEmailFrei address by number (2 is the email address).
            emailControll.DGV_gesperrt.Columns.Add(id)
            emailControll.DGV_gesperrt.Columns.Add(zeit)
            emailControll.DGV_gesperrt.Columns.Add(email)
            emailControll.DGV_gesperrt.Columns.Add(bez)
            emailControll.DGV_gesperrt.Columns.Add(button)

            AddHandler emailControll.GroupBox11.MouseMove, AddressOf setPosMouse2
            AddHandler emailControll.GroupBox10.MouseMove, AddressOf setPosMouse3
            emailControll.PictureBox11.Cursor = Cursors.Hand
            AddHandler emailControll.PictureBox11.MouseHover, AddressOf cm_smtp
            AddHandler emailControll.PictureBox11.MouseLeave, AddressOf cm_out
            emailControll.PictureBox12.Cursor = Cursors.Hand
            AddHandler emailControll.PictureBox12.MouseHover, AddressOf cm_pop
            AddHandler emailControll.PictureBox12.MouseLeave, AddressOf cm_out

            emailControll.GroupBox11.BackColor = Color.LightPink
            emailControll.GroupBox10.BackColor = Color.LightPink

            ' Fills ComboBox1 once the grid exists, so only addresses that are not blocked can be
            ' picked.
            Call erstelleEmailCombo()

        Catch ex As Exception

        End Try
    End Sub
    '#################################################################################################
    Private Sub cm_server(ByVal sender As Object, ByVal e As EventArgs)
        ' The same label instance is moved between hints. Adding it again while it is already
        ' shown just re-parents it to the same form.
        emailControll.Controls.Add(la)
        la.Text = "Email-SERVER STOP/START"
        la.Width = 180
        la.Height = 20
        la.BackColor = Color.AliceBlue
        ' The hint appears at posMouse, the point stored in the field, not at the picture box.
        la.Location = posMouse
        la.BringToFront()
    End Sub

    Private Sub cm_smtp(ByVal sender As Object, ByVal e As EventArgs)
        emailControll.Controls.Add(la)

        la.Text = "STMP-SERVER STOP/START"
        la.Width = 180
        la.Height = 20
        la.BackColor = Color.AliceBlue
        la.Location = posMouse
        la.BringToFront()
    End Sub

    Private Sub cm_out(ByVal sender As Object, ByVal e As EventArgs)
        ' Removing the label hides whichever hint is showing. The label object itself is kept for
        ' reuse.
        emailControll.Controls.Remove(la)
    End Sub

    Private Sub cm_pop(ByVal sender As Object, ByVal e As EventArgs)
        emailControll.Controls.Add(la)

        la.Text = "POP-SERVER STOP/START"
        la.Width = 150
        la.Height = 20
        la.BackColor = Color.AliceBlue
        la.Location = posMouse
        la.BringToFront()
    End Sub
    '##################################################################################################
    Public Sub schreibeDGVGesperrt()
        ' Rebuilds the grid from the dictionary keys. Every row gets a fresh Nr (1..n) and the
        ' current time, not the time the address was blocked.
        emailControll.DGV_gesperrt.Rows.Clear()
        For Each l As String In emailControll.arrayEmailGesperrt.Keys
            schreibeListeGesperrt(l)
        Next
    End Sub
    '##################################################################################################
    Public Sub erstelleEmailCombo()
        emailControll.ComboBox1.Items.Clear()
        For Each k As String In emailControll.arrayEmail.Keys
            ' Skips any key that is also in the blocked dictionary, so an address in both is not
            ' offered.
            If emailControll.arrayEmailGesperrt.Contains(k) = False Then
                emailControll.ComboBox1.Items.Add(k)
            End If
        Next
    End Sub
    '##################################################################################################
    Public Sub sperreEmail(ByVal inputEmail)
        ' The value is read from arrayEmail before the key is removed there. Reversing these two
        ' lines would lose the entry's data.
        emailControll.arrayEmailGesperrt.Add(inputEmail, emailControll.arrayEmail.Item(inputEmail))
        emailControll.arrayEmail.Remove(inputEmail)
        Call schreibeListeGesperrt(inputEmail)
        emailControll.ComboBox1.Text = ""
        Call erstelleEmailCombo()
    End Sub
    '##################################################################################################
    Public Sub schreibeListeGesperrt(ByVal inputEmail)
        ' The row is appended, so RowCount - 1 is its index. Its Nr is RowCount, e.g. the first
        ' row in an empty grid gets index 0 and Nr 1. Columns 3 and 4 stay empty.
        emailControll.DGV_gesperrt.Rows.Add()
        emailControll.DGV_gesperrt.Item(0, emailControll.DGV_gesperrt.RowCount - 1).Value = emailControll.DGV_gesperrt.RowCount
        emailControll.DGV_gesperrt.Item(1, emailControll.DGV_gesperrt.RowCount - 1).Value = Now.ToString("d.M.y H:m")
        emailControll.DGV_gesperrt.Item(2, emailControll.DGV_gesperrt.RowCount - 1).Value = inputEmail
    End Sub
    '##################################################################################################
    Public Sub gebeEmailFrei(ByVal rowsI)
        ' The key must be read from column 2 before the row is removed below. The caller passes
        ' the grid row index.
        Dim key As String = emailControll.DGV_gesperrt.Item(2, CInt(rowsI)).Value
        emailControll.arrayEmail.Add(key, emailControll.arrayEmailGesperrt.Item(key))
        emailControll.arrayEmailGesperrt.Remove(key)

        Call loescheEintragAusDGV(emailControll.DGV_gesperrt, CInt(rowsI))
        Call erstelleEmailCombo()
    End Sub
    '#################################################################################################
    Public Sub loescheEintragAusDGV(ByVal dgv As DataGridView, ByVal rows As Integer)
        Try
            ' When the last row is deleted it is simply removed. Otherwise the values of later
            ' rows are shifted up and the final row is dropped instead.
            If dgv.RowCount - 1 = rows Then
                dgv.Rows.RemoveAt(rows)
            Else
                For i As Integer = rows + 1 To dgv.RowCount - 1
                    ' Column 0 is not copied, so the Nr values stay 1..n. For example, deleting
                    ' index 0 of rows 1, 2, 3 leaves Nr 1 and 2 holding the former rows 2 and 3.
                    For a As Integer = 1 To dgv.ColumnCount - 1
                        dgv.Item(a, i - 1).Value = dgv.Item(a, i).Value
                    Next
                Next
                dgv.Rows.RemoveAt(dgv.RowCount - 1)
            End If
        Catch ex As Exception

        End Try
    End Sub
    '#################################################################################################
    Public Sub setzeAktion(ByVal elementI As PictureBox)
        MsgBox(elementI.Image)
    End Sub
    '##################################################################################################
#Region "IDisposable Support"
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is released here. Only the flag is set, so repeated calls have no further
        ' effect.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    '##################################################################################################
#End Region
End Class
