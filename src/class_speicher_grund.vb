Imports VB = Microsoft.VisualBasic

Public Class class_speicher_grund : Implements IDisposable
    Dim disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Writes thirteen fields separated by "|" in a fixed order. loadGrundeinstellung reads them
    ''' back by position, so both lists must change together. A "|" typed into a text box is
    ''' masked, so it shifts no field.
    ''' </summary>
    Public Sub saveGrundeinstellung()
        Dim temp As String = ""
        temp = temp & class_save_read.maskiereTrenner(emailControll.TextBox1.Text) & "|"
        temp = temp & class_save_read.maskiereTrenner(emailControll.TextBox2.Text) & "|"
        temp = temp & class_save_read.maskiereTrenner(emailControll.TextBox3.Text) & "|"
        temp = temp & class_save_read.maskiereTrenner(emailControll.TextBox5.Text) & "|"
        temp = temp & class_save_read.maskiereTrenner(emailControll.TextBox7.Text) & "|"
        temp = temp & class_save_read.maskiereTrenner(emailControll.TextBox8.Text) & "|"
        ' Booleans are saved as "True" or "False", which the loader converts back implicitly.
        temp = temp & emailControll.email_crypt_ja.Checked.ToString & "|"
        temp = temp & emailControll.email_crypt_nein.Checked.ToString & "|"
        temp = temp & emailControll.RadioButton1.Checked.ToString & "|"
        temp = temp & emailControll.RadioButton2.Checked.ToString & "|"
        temp = temp & emailControll.CheckBox_smtp.Checked.ToString & "|"
        temp = temp & emailControll.CheckBox_pop.Checked.ToString & "|"
        temp = temp & emailControll.sprache

        Using schreiben As New class_save_read
            schreiben.schreibeIniKomplett("ixriro_email_ground.ini", temp)
        End Using




    End Sub
    Public Sub loadGrundeinstellung()
        Try


            Dim inhalt As String = ""
            Dim temp() As String
            Using lesen As New class_save_read
                inhalt = lesen.leseIniKomplett("ixriro_email_ground.ini")
            End Using

            temp = inhalt.Split("|")
            ' An empty or Nothing result splits into a single field, so loading stops and the
            ' controls keep their current values.
            If temp.Length < 2 Then
                Exit Sub
            End If
            ' With between two and eleven fields an index fails part way through. The Catch
            ' swallows the error, and the fields already assigned stay set.
            emailControll.TextBox1.Text = class_save_read.demaskiereTrenner(temp(0))
            emailControll.TextBox2.Text = class_save_read.demaskiereTrenner(temp(1))
            emailControll.TextBox3.Text = class_save_read.demaskiereTrenner(temp(2))
            emailControll.TextBox5.Text = class_save_read.demaskiereTrenner(temp(3))
            emailControll.TextBox7.Text = class_save_read.demaskiereTrenner(temp(4))
            emailControll.TextBox8.Text = class_save_read.demaskiereTrenner(temp(5))
            emailControll.email_crypt_ja.Checked = temp(6)
            emailControll.email_crypt_nein.Checked = temp(7)
            emailControll.RadioButton1.Checked = temp(8)
            emailControll.RadioButton2.Checked = temp(9)
            emailControll.CheckBox_smtp.Checked = temp(10)
            emailControll.CheckBox_pop.Checked = temp(11)
            ' Twelve fields means there is no language entry, so sprache keeps its current value.
            If temp.Length = 12 Then
                Exit Sub
            End If
            emailControll.sprache = temp(12)


        Catch ex As Exception

        End Try

    End Sub



    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' No resources are held. Disposal only marks the object, which lets it be used in the
        ' Using blocks above.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
