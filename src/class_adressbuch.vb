Public Class class_adressbuch
    Implements IDisposable

    Private disposedValue As Boolean = False
    Sub New()

    End Sub

    Public Sub erstelleAdressbuch()

        Try
            Dim widthB As Integer = 0

            ' Nr.
            Dim DataGridViewColumn2 As New DataGridViewTextBoxColumn
            With DataGridViewColumn2

                .Name = "Nr"
                .DataPropertyName = "Id"
                .ReadOnly = True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Resizable = DataGridViewTriState.False
                .Width = 25
            End With
            widthB += 25
            Dim DataGridViewColumn1 As New DataGridViewTextBoxColumn
            With DataGridViewColumn1

                .Name = "Angelegt"
                .DataPropertyName = "datum"
                .ReadOnly = True
                .Resizable = DataGridViewTriState.False
                .Width = 95
            End With
            widthB += 95
            Dim DataGridViewColumn3 As New DataGridViewTextBoxColumn
            With DataGridViewColumn3

                .Name = "Name"
                .DataPropertyName = "name"
                .Resizable = DataGridViewTriState.False
                .Width = 80
            End With
            widthB += 80
            Dim DataGridViewColumn4 As New DataGridViewTextBoxColumn
            With DataGridViewColumn4

                .Name = "Vorname"
                .DataPropertyName = "vorname"
                .Resizable = DataGridViewTriState.False
                .Width = 80
            End With
            widthB += 80
            Dim DataGridViewColumn0 As New DataGridViewTextBoxColumn
            With DataGridViewColumn0

                .Name = "Alias"
                .DataPropertyName = "alias"
                .Resizable = DataGridViewTriState.False
                .Width = 80
            End With
            widthB += 80

            ' Email
            Dim DataGridViewColumn5 As New DataGridViewTextBoxColumn
            With DataGridViewColumn5

                .Name = "Email"
                .DataPropertyName = "email"
                .ReadOnly = True
                .Resizable = DataGridViewTriState.False
            End With

            ' Passwort
            Dim DataGridViewColumn6 As New DataGridViewTextBoxColumn
            With DataGridViewColumn6
                .Name = "Passwort"
                .DataPropertyName = "passwort"
                .Resizable = DataGridViewTriState.False
                .Width = 80

            End With
            widthB += 80

            Dim DataGridViewColumn7 As New DataGridViewButtonColumn
            With DataGridViewColumn7
                .HeaderText = "save/speichern"
                .Name = "save"
                .Text = "speichern"
                .Resizable = DataGridViewTriState.False
                .Width = 60
            End With

            widthB += 60

            Dim DataGridViewColumn8 As New DataGridViewButtonColumn
            With DataGridViewColumn8

                .HeaderText = "del/löschen"
                .Name = "del Request"
                .Text = "löschen"
                .Resizable = DataGridViewTriState.False
                .Width = 60
            End With

            widthB += 60

            DataGridViewColumn5.Width = (emailControll.DGV.Width - widthB) - 3


            emailControll.DGV.Columns.Add(DataGridViewColumn2)
            emailControll.DGV.Columns.Add(DataGridViewColumn1)
            emailControll.DGV.Columns.Add(DataGridViewColumn3)
            emailControll.DGV.Columns.Add(DataGridViewColumn4)
            emailControll.DGV.Columns.Add(DataGridViewColumn0)
            emailControll.DGV.Columns.Add(DataGridViewColumn5)
            emailControll.DGV.Columns.Add(DataGridViewColumn6)

            emailControll.DGV.Columns.Add(DataGridViewColumn7)
            emailControll.DGV.Columns.Add(DataGridViewColumn8)
        Catch ex As Exception

        End Try

    End Sub
    Public Sub addRows()
        Try

            emailControll.DGV.Rows.Add()
            Dim index_zu_nummerieren As Integer = emailControll.DGV.RowCount - 1
            emailControll.DGV(0, index_zu_nummerieren).Value = index_zu_nummerieren + 1
            emailControll.DGV(1, index_zu_nummerieren).Value = DateAndTime.Now.Day.ToString("00") & "." & DateAndTime.Now.Month.ToString("00") & "." & DateAndTime.Now.Year.ToString & " " & DateAndTime.Now.Hour.ToString("00") & "." & DateAndTime.Now.Minute.ToString("00")
        Catch ex As Exception

        End Try

    End Sub
    Public Sub saveAdressBuch()
        Try

            Dim save As String = ""


            For ind = 0 To emailControll.DGV.RowCount - 1
                For ind_col = 1 To emailControll.DGV.ColumnCount - 3
                    save = save & class_save_read.maskiereTrenner(emailControll.DGV(ind_col, ind).Value) & ";;"
                Next
                ' informationen welche email gesperrt ist und welche nicht
                If emailControll.arrayEmailGesperrt.Contains(emailControll.DGV(5, ind).Value & "") = True Then
                    save = save & "x"
                Else
                    save = save & ""
                End If
                save = save & "|"
            Next

            Using schr As New class_save_read
                schr.schreibeIniKomplett("ixriro_email_adress.ini", save)
            End Using
        Catch ex As Exception

        End Try

    End Sub
    Public Sub loadAdressBuch()
        Try
            Dim load As String = ""

            Using readIni As New class_save_read
                load = readIni.leseIniKomplett("ixriro_email_adress.ini")
            End Using

            Dim loadarray() As String = load.Trim.Split("|")

            Dim loadrowarray() As String

            For ind = 0 To loadarray.Length - 2

                emailControll.DGV.Rows.Add()

                loadarray(ind) = loadarray(ind).Replace(";;", "|")
                loadrowarray = loadarray(ind).Split("|")
                ' A short line is filled up with empty fields, so it stops no later line.
                If loadrowarray.Length < 7 Then loadrowarray = (loadarray(ind) & New String("|"c, 7 - loadrowarray.Length)).Split("|")
                For ind_feld = 0 To loadrowarray.Length - 1
                    loadrowarray(ind_feld) = class_save_read.demaskiereTrenner(loadrowarray(ind_feld))
                Next

                ' die nummer einsetzen
                emailControll.DGV(0, ind).Value = (ind + 1).ToString

                ' die daten einlesen
                For ind_row = 1 To loadrowarray.Length - 2

                    emailControll.DGV(ind_row, ind).Value = loadrowarray(ind_row - 1)


                Next

                If loadrowarray(5) <> "" Then
                    emailControll.DGV(6, ind).Value = "********"
                End If
                ' informationen welche email gesperrt und welche nicht
                If loadrowarray(6) = "x" Then
                    emailControll.arrayEmailGesperrt.Add(loadrowarray(4), ind)

                ElseIf emailControll.arrayEmail.Contains(loadrowarray(4)) = False Then
                    ' Rows without an email all have "", which is a key once only.
                    emailControll.arrayEmail.Add(loadrowarray(4), ind)
                End If
                emailControll.arrayRowsToEmail.Add(ind, loadrowarray(4))


            Next


        Catch ex As Exception

        End Try
    End Sub
    ' userAnlegen ist als funktion erstellt damit züruck gemeldet werden kann ob die Email oder
    ' der Benutzer angelegt werden soll, also die Anlegeaktion erfolgreich war oder nicht
    Public Function userAnlegen(ByVal aliasI, ByVal rows) As Boolean
        Try

            ' durch alias und die email-domäne, wird die zusammensetzung vorgenommen warum alias
            ' eingabe ohne @domäne erfolgt
            Dim email As String = (aliasI & "").Trim & "@" & emailControll.TextBox6.Text.Trim

            Dim emailAusDGV As String = emailControll.DGV(5, rows).Value

            If aliasI = "" Then
                Using acha As New class_message_dialog
                    acha.achtung("Der Eintrag wurde nicht gespeichert, da er nicht vollständig ist.")
                End Using
                Return False
            End If

            If Not liegtImOrdner(emailControll.TextBox2.Text, emailControll.TextBox2.Text & "\" & aliasI.ToString) Then
                Using achp As New class_message_dialog
                    achp.achtung("Der Alias '" & aliasI & "' ist als Ordnername nicht zulässig.")
                End Using
                Return False
            End If

            ' wenn die email im DGV angelegt ist aber jetzt die abfrage aus TextBox6 und userName draus
            ' das gleich ergibt, also wenn die domaene gleich bleibt wie in der datenbank eingetragen 
            ' dann entfält der weitere zugriff (das kommt von geänderte prüfung was bedeutet das alias geändert wurde)
            If emailAusDGV <> "" And email = emailAusDGV Then
                Return False
            End If

            ' wenn das array "arrayEmail" oder "arrayEmailGesperrt" das dictionary "email" enthält dann
            ' bevor gespeicher passiert wird die sache frühzeitig abgebrochen.
            If emailControll.arrayEmail.Contains(email) = True Or emailControll.arrayEmailGesperrt.Contains(email) = True Then
                Using acha2 As New class_message_dialog
                    acha2.achtung("Die Email mit dem Alias '" & aliasI & "' existiert bereits, wählen Sie einen anderen Alias.")
                End Using
                Return False
            End If

            ' Die sache bei der eine Email bereits angelegt ist aus AdressBuchDGV
            If emailAusDGV <> "" Then
                ' dann soll frage gestartet werden
                Dim merker As Integer = 0
                Using Message_dialog As New class_message_dialog
                    merker = Message_dialog.frage_ja_nein("Der Eintrag ist bereits mit der Email '" & emailAusDGV & "' registriert." & vbNewLine & "Wollen Sie die bestehende Email durch die neuen Email '" & email & "' ersetzen." & vbNewLine & "Achtung, wollen Sie alle Einträge der Email '" & emailAusDGV & "' löschen?")
                End Using


                Select Case merker
                    Case MsgBoxResult.No
                        emailControll.DGV(4, rows).Value = emailAusDGV.Substring(0, emailAusDGV.IndexOf("@"))
                        Return False
                    Case Else
                        Using schr As New class_write_protokoll
                            schr.schreibeProtokoll("User " & emailAusDGV & " geändert.")
                        End Using
                        ' der eintrag aus dem DGV von email loeschen
                        If emailControll.arrayEmail.Contains(emailAusDGV) = True Then
                            emailControll.arrayEmail.Remove(emailAusDGV)
                        End If

                        If emailControll.arrayEmailGesperrt.Contains(emailAusDGV) = True Then
                            emailControll.arrayEmailGesperrt.Remove(emailAusDGV)
                            Using ueberwachung As New class_ueberwachung
                                ueberwachung.schreibeDGVGesperrt()
                            End Using
                        End If

                        ' der Ordner im dienst muss gelöscht werden, vorher muss der name des Verzeichnisses aber
                        ' vorher soll der zugriff frei gegeben werden. das kennwort wird rausgenommen damit 
                        ' es im combo und im DGV schon entfernt wird, und die richtige funktion aufgerusen wird 
                        Dim olddirectory As New IO.DirectoryInfo(emailControll.TextBox2.Text & "\" & emailAusDGV.Substring(0, emailAusDGV.IndexOf("@")))

                        If olddirectory.Exists = True AndAlso liegtImOrdner(emailControll.TextBox2.Text, olddirectory.FullName) Then
                            olddirectory.Delete(True)
                        End If

                        Using mesd As New class_message_dialog
                            mesd.info("Sie müssen das Kennwort neu setzen")
                        End Using

                        emailControll.DGV(6, rows).Value = ""

                End Select

            End If
            ' wenn alias geändert wurde dann ist email entstanden und wird hier angelegt

            Dim neuerUSerDirectory As New IO.DirectoryInfo(emailControll.TextBox2.Text & "\" & aliasI)

            If neuerUSerDirectory.Exists = False Then
                neuerUSerDirectory.Create()
            End If


            ' hier nur neu eintragen wenn email nicht schon dort ist
            If emailControll.arrayEmail.Contains(email) = False Then
                emailControll.arrayEmail.Add(email, rows)
            End If


            ' die email-combo neu aufstellen
            Using ueberwachung As New class_ueberwachung
                ueberwachung.erstelleEmailCombo()
            End Using

            Using schr As New class_write_protokoll
                schr.schreibeProtokoll("User " & aliasI & " angelegt.")
            End Using
            Return True
        Catch ex As Exception
            Using achf As New class_message_dialog
                achf.achtung("Der Eintrag wurde nicht gespeichert: " & ex.Message)
            End Using
        End Try

    End Function

    ' prüft ob der pfad ein unterordner des basisordners ist
    Private Function liegtImOrdner(ByVal basis As String, ByVal pfad As String) As Boolean
        Dim basisVoll As String = IO.Path.GetFullPath(basis & "\")
        If Not basisVoll.EndsWith(IO.Path.DirectorySeparatorChar.ToString) Then
            basisVoll = basisVoll & IO.Path.DirectorySeparatorChar
        End If
        Dim pfadVoll As String = IO.Path.GetFullPath(pfad).TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        Return pfadVoll.Length > basisVoll.Length AndAlso pfadVoll.StartsWith(basisVoll, StringComparison.OrdinalIgnoreCase)
    End Function

#Region "IDisposable Support"


    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
