' Lets the user pick a folder, then writes a path into the given TextBox. The path is a subfolder
' of the chosen folder, named after emailControll.TextBox6 with its dots replaced by underscores.
Imports System.IO
Public Class class_FolderDialog
    Implements System.IDisposable

    Public Sub holePfad(ByVal tb As TextBox)
        Dim openFile As New FolderBrowserDialog()
        ' A non-empty TextBox preselects that path in the dialog; an empty one leaves the dialog's
        ' default.
        If tb.Text <> "" Then
            openFile.SelectedPath = tb.Text
        End If
        Dim returnValue As DialogResult = openFile.ShowDialog()
        If (returnValue = DialogResult.OK) Then
            Dim selectpath As String
            selectpath = openFile.SelectedPath
            Try

                ' Only "C:\" itself and paths containing "C:\Windows" are refused, compared
                ' case-sensitively; on refusal the TextBox keeps its old text.
                If selectpath = "C:\" Or selectpath.IndexOf("C:\Windows") > -1 Then
                    MsgBox("Bitte wählen Sie ein anderes Verzeichnis." & vbNewLine & "Root C:\ und Verzeichnisse unter C:\Windows" & vbNewLine & "sind aus Sicherheitsgründen nicht erlaubt.")
                Else
                    ' Example: choosing "D:\Mail" with TextBox6 "pop.test" gives
                    ' "D:\Mail\pop_test", the same dot-to-underscore naming that class_getMailInfo
                    ' uses for login folders.
                    tb.Text = selectpath & "\" & emailControll.TextBox6.Text.Replace(".", "_")
                End If


            Catch ex As Exception
                ' An error while building the path is shown here, and the TextBox keeps its
                ' previous text.
                MessageBox.Show("An error occurred while attempting to load the file. The error is:" _
                 + Environment.NewLine + ex.ToString() + Environment.NewLine)
            End Try
        End If
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' Ermitteln Sie, ob Dispose mehrmals aufgerufen wird.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Neuer Code, um ordnungsgemäßes Entsorgen durch „Using“ hinzuzufügen.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Den Bereinigungscode oben in "Dispose(ByVal disposing As Boolean)" einfügen.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

    
End Class
