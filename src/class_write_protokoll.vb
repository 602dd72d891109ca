' Keeps a daily text log in the folder typed into TextBox3 of emailControll. legePfadAn creates
' that folder path one level at a time, and schreibeProtokoll appends one time-stamped line per
' call to the file for the current day, creating the folder when it is missing. zeigeProtokoll
' finds the file whose name sorts last, reads it whole and lists up to its last 31 lines in
' ListBox1, newest first. Every method does nothing when TextBox3 is empty or unreadable, and
' errors are shown in a message box or ignored. The disposed flag makes ThisProperty throw
' ObjectDisposedException after Dispose.
Imports System.IO

Public Class class_write_protokoll
    Implements IDisposable

    Dim zeit As New DateTime
    Dim nameProtokoll As String

    Private disposed As Boolean = False

    Private ThisPropertyValue As Integer


    ' Value property.
    Public Property ThisProperty() As Integer
        Get
            ' Every access to the property checks the flag first, so using it after Dispose
            ' throws.
            CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(ByVal Value As Integer)
            CheckIfDisposed()
            ThisPropertyValue = Value
        End Set
    End Property

    Public Sub legePfadAn()
        Try
            ' A double backslash is masked as ".." before splitting on single backslashes, so a
            ' leading "\\" survives the split. It is restored only in the first piece.
            Dim maskiert As String = emailControll.TextBox3.Text.Trim.Replace("\\", "..")
            Dim pfad() As String = maskiert.Split("\")
            Dim strPfad As String = pfad(0).Replace("..", "\\")
            Dim counter As Integer = 0
            ' Each pass ensures the current prefix exists and then appends the next piece. For
            ' "C:\a\b" it checks "C:", then "C:\a", then "C:\a\b".
            For Each s As String In pfad
                Dim di As DirectoryInfo = New DirectoryInfo(strPfad)
                If di.Exists = False Then
                    di.Create()
                End If
                counter += 1
                If counter < pfad.Length Then
                    strPfad = strPfad & "\" & pfad(counter)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub zeigeProtokoll()
        Try
            If emailControll.TextBox3.Text.Trim = "" Then Exit Sub
            emailControll.ListBox1.Items.Clear()
            Dim nameLogFileToRead As String = ""
            ' This keeps the file with the last name: the names end in the date, so it is the newest day's.
            For Each s As FileInfo In New DirectoryInfo(emailControll.TextBox3.Text.Trim).GetFiles("*.txt")
                If String.CompareOrdinal(s.FullName, nameLogFileToRead) > 0 Then nameLogFileToRead = s.FullName
            Next
            If nameLogFileToRead <> "" Then
                Dim file As FileInfo = New FileInfo(nameLogFileToRead)
                Dim counter As Integer = 0
                If file.Exists = False Then
                    Exit Sub
                End If
                ' The whole file is read at once, and both reader and stream are closed before the
                ' text is split.
                Dim fs As New FileStream(nameLogFileToRead, FileMode.Open)
                Dim sr As New StreamReader(fs)
                Dim protokollText As String = sr.ReadToEnd
                sr.Close()
                fs.Close()
                ' Lines end in CR LF; splitting on both and dropping empty pieces gives one piece
                ' per line, without line breaks.
                Dim line() As String = protokollText.Split(New Char() {Chr(13), Chr(10)}, StringSplitOptions.RemoveEmptyEntries)
                Dim i As Integer = 0
                ' New lines are appended at the end of the file, so walking backwards lists the
                ' newest first. The counter stops after 31 pieces.
                For counter = line.Length - 1 To 0 Step -1
                    ' Pieces of length 1 are skipped, but they still count toward the limit.
                    If line(counter).Length > 1 Then
                        emailControll.ListBox1.Items.Add(line(counter))
                    End If
                    i += 1
                    If i > 30 Then Exit For
                Next
            Else
                emailControll.ListBox1.Items.Add("noch keine Datei vorhanden.")
            End If
        Catch ex As Exception
            MsgBox("F classP zeigeProtokoll " & ex.Message)
        End Try
    End Sub

    '####################################################################################

    Public Sub schreibeProtokoll(ByVal inpuText As String)
        If emailControll.TextBox3.Text.Trim = "" Then Exit Sub

        Dim protokollPfad As String = emailControll.TextBox3.Text.Trim
        Try

            ' Ensures a trailing backslash, because the file name below is appended directly to
            ' di.FullName.
            If protokollPfad.Substring(protokollPfad.Length - 1) <> "\" Then
                protokollPfad = protokollPfad & "\"
            End If
            Dim di As DirectoryInfo = New DirectoryInfo(protokollPfad)
            If di.Exists = False Then
                di.Create()
            End If

            zeit = Now
            ' The name ends in year_MM_DD, with month and day padded to two digits so names sort
            ' by date. For example, month 3 becomes "03".
            nameProtokoll = di.FullName & "emailserver_protokoll" & zeit.Year & "_" & fuelleNull2(zeit.Month) & "_" & fuelleNull2(zeit.Day) & ".txt"
            ' FileMode.Append creates the file when it is missing and otherwise writes at its end.
            Dim fs As New FileStream(nameProtokoll, FileMode.Append)

            ' Each line is written as "HH:mm:ss_text" followed by a newline.
            AddText(fs, Now.Hour.ToString("00") & ":" & Now.Minute.ToString("00") & ":" & Now.Second.ToString("00") & "_" & inpuText & vbNewLine)
            fs.Close()

        Catch ex As Exception
            MsgBox("Fehler bei Protokoll" & ex.Message)
        End Try
    End Sub
    '######################################################################################
    Private Shared Sub AddText(ByVal fs As System.IO.FileStream, ByVal value As String)
        ' GetBytes returns only the encoded text, without a byte order mark, so appended lines
        ' carry no marks between them.
        Dim info As Byte() = New System.Text.UTF8Encoding(True).GetBytes(value)
        fs.Write(info, 0, info.Length)
    End Sub
    '######################################################################################
    Private Function fuelleNull2(ByVal wert As String)
        Try
            ' Pads on the left with zeros to at least two characters. A number passed in is
            ' converted to text, so 3 gives "03" and 12 stays "12".
            While (wert.Length < 2)
                wert = "0" & wert
            End While
        Catch ex As Exception

        End Try
        Return wert
    End Function
    '######################################################################################
    ' Implement IDisposable.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    Public Sub CheckIfDisposed()
        ' If this object has been disposed, throw an exception.
        If (Me.disposed) Then
            Throw New ObjectDisposedException(Me.GetType.ToString, "This object has been disposed.")
        End If
    End Sub

    '######################################################################################
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not (Me.disposed) Then
            If (disposing) Then
            End If
            MyBase.Finalize()
        End If
        ' The flag is set even on a repeat call, and CheckIfDisposed reads it to reject later
        ' property access.
        Me.disposed = True
    End Sub


End Class
