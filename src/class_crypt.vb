''' <summary>
''' Turns strings into and out of three reversible scrambled forms, and splits a stored mail into
''' header fields, body texts and attachments. class_crypt has a single-key XOR form that appends
''' its key (Crypt and Decrypt, reached through crypt_decrypt), a DES form in Base64 that can also
''' go through the file webcam_ge.ini (crypt_decrypt2), and a password-based XOR (VernamCode); its
''' property checks the disposed flag first. class_emailinhalt2 reads a mail file through
''' class_save_read, as plain text for names containing "_n.mail" and through Decrypt otherwise, and
''' then getExtract fills the public fields. A multipart/mixed mail is cut at its last declared
''' boundary, and each part is sent to the HTML body, the text body or the attachment list.
''' </summary>
Public Class class_crypt
    Implements IDisposable


#Region "Felder / Eigenschaften"

    ''' <summary>
    ''' Both accessors go through CheckIfDisposed, so reading or writing after Dispose throws
    ''' ObjectDisposedException.
    ''' </summary>
    Public Property ThisProperty() As Integer
        Get
            CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(ByVal value As Integer)
            CheckIfDisposed()
            ThisPropertyValue = value
        End Set
    End Property
    Private ThisPropertyValue As Integer

    ''' <summary>
    ''' Set by Dispose(Boolean) and read by CheckIfDisposed; nothing sets it back to False.
    ''' </summary>
    Private disposed As Boolean = False
#End Region

#Region "Methoden"


    ''' <summary>
    ''' Dispatches on the exact, case-sensitive mode word: "crypt" goes to Crypt, "decrypt" goes to
    ''' Decrypt, and any other word gives "".
    ''' </summary>
    Public Function crypt_decrypt(ByVal check As String, ByVal Wort As String, ByVal check2 As Boolean)
        If check = "crypt" Then
            Return Crypt(Wort)
        ElseIf check = "decrypt" Then
            Return Decrypt(Wort)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' XORs each character code with one random key from 0 to 255, puts a backslash after every
    ''' result, and ends the string with the key in decimal. For example, "AB" with key 3 gives
    ''' Chr(66)="B", "\", Chr(65)="A", "\", "3", which is "B\A\3". A new Random is made on each
    ''' call, so the same input usually comes out differently.
    ''' </summary>
    Public Function Crypt(ByVal str As String) As String
        ' Empty input gives "" with no key appended.
        If (str.Length = 0) Then
            Return ""
        End If
        Try
            Dim output As String = String.Empty
            Dim charr As Char() = str.ToCharArray
            'each time the string will be different
            Dim key As Integer = New Random().Next(0, 256)
            For Each c As Char In charr
                ' Asc and Chr convert through the system ANSI code page, not through Unicode code
                ' points.
                Dim i As Integer = Asc(c)
                output += (Chr(i Xor key)).ToString() & "\"
            Next
            ' The key has no separator after it, so Decrypt finds it as the text after the last
            ' backslash.
            output += key.ToString()
            Return output
        Catch ex As Exception
            ' Any exception gives "", the same result as empty input, so callers cannot tell the
            ' two cases apart.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reverses Crypt by parsing the text after the last backslash as the key and XORing every
    ''' character at an even index of the rest with it. Tracing "B\A\3": the key is 3, the rest is
    ''' "B\A\", and positions 0 and 2 give "B" and "A", which become "A" and "B".
    ''' </summary>
    Public Function Decrypt(ByVal str As String) As String
        ' Text without a backslash cannot carry a key, so it gives "" without any parsing.
        If (str.IndexOf("\") = -1 Or str.Length = 0) Then : Return ""
        End If
        Try
            Dim output As String = String.Empty
            ' A tail that is not a number makes Integer.Parse throw, and the Catch turns that into
            ' "".
            Dim key As Integer = Integer.Parse(str.Substring(str.LastIndexOf("\") + 1))
            ' Cutting at the last backslash also removes the separator after the final character,
            ' which leaves only character-and-backslash pairs.
            str = str.Substring(0, str.LastIndexOf("\"))
            ' Every crypted character is followed by one "\", which the character itself may be, so
            ' the characters stand at every second place.
            For pos As Integer = 0 To str.Length - 1 Step 2
                Dim i As Integer = Asc(str.Chars(pos))
                output += (Chr(i Xor key)).ToString()
            Next
            Return output
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' DES counterpart of crypt_decrypt. One key string supplies both Key and IV. The text is
    ''' written as a single line through a CryptoStream and returned as Base64; decrypting reverses
    ''' these steps and reads back that first line. With check2 True, the Base64 text is also
    ''' written to webcam_ge.ini in the current directory, or on decrypt is read from that file in
    ''' place of Wort. Unknown mode words and any exception give "".
    ''' </summary>
    Public Function crypt_decrypt2(ByVal check As String, ByVal Wort As String, ByVal check2 As Boolean)
        If check <> "crypt" And check <> "decrypt" Then
            Return ""
        End If
        Try
            Dim xDESCryptoServiceProvider As System.Security.Cryptography.DESCryptoServiceProvider = _
            DirectCast(System.Security.Cryptography.DES.Create(), System.Security.Cryptography.DESCryptoServiceProvider)

            ' DES needs an eight-byte Key and an eight-byte IV, so the string must encode to eight
            ' bytes under Encoding.Default; otherwise the setter throws and the method returns "".
            xDESCryptoServiceProvider.Key = System.Text.Encoding.Default.GetBytes("KEY_HERE")
            xDESCryptoServiceProvider.IV = System.Text.Encoding.Default.GetBytes("KEY_HERE")

            Dim xDESICryptoTransformEncryptor As System.Security.Cryptography.ICryptoTransform = xDESCryptoServiceProvider.CreateEncryptor
            Dim vMemStreamDES As New System.IO.MemoryStream()
            Dim vDESCryptoStream As New System.Security.Cryptography.CryptoStream(vMemStreamDES, xDESICryptoTransformEncryptor, System.Security.Cryptography.CryptoStreamMode.Write)
            If check = "crypt" Then
                Dim lDESStreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(vDESCryptoStream)
                ' WriteLine appends a line break, so the ReadLine on the decrypt side returns
                ' exactly Wort, provided Wort holds no line break of its own.
                lDESStreamWriter.WriteLine(Wort)
                ' Closing the writer also closes the CryptoStream, which flushes the final padded
                ' block into the MemoryStream; ToArray still works on a closed MemoryStream.
                lDESStreamWriter.Close()
                ' Base64 keeps every byte of the cipher text, and holds no line break for ReadLine.
                Dim encrypted As String = Convert.ToBase64String(vMemStreamDES.ToArray)
                If check2 = True Then
                    ' The relative name resolves against the process's current directory, and this
                    ' StreamWriter overwrites the file each time.
                    lDESStreamWriter = New System.IO.StreamWriter("webcam_ge.ini")
                    lDESStreamWriter.WriteLine(encrypted)
                    lDESStreamWriter.Close()
                End If
                vMemStreamDES = Nothing
                Return encrypted
            ElseIf check = "decrypt" Then

                If check2 = True Then
                    Dim dateiStreamReader As System.IO.StreamReader = New System.IO.StreamReader("webcam_ge.ini")
                    ' The first line of the file replaces Wort, so the text passed in is not used
                    ' in this case.
                    Wort = dateiStreamReader.ReadLine()
                    dateiStreamReader.Close()
                End If
                Dim xDESICryptoTransformDecryptor As System.Security.Cryptography.ICryptoTransform
                xDESICryptoTransformDecryptor = xDESCryptoServiceProvider.CreateDecryptor

                ' Text that is not valid Base64 throws FormatException, which ends in the shared
                ' Catch and gives "".
                vMemStreamDES = New System.IO.MemoryStream(Convert.FromBase64String(Wort))

                vDESCryptoStream = New System.Security.Cryptography.CryptoStream(vMemStreamDES, xDESICryptoTransformDecryptor, System.Security.Cryptography.CryptoStreamMode.Read)

                Dim liesStreamReader As System.IO.StreamReader = New System.IO.StreamReader(vDESCryptoStream)

                ' ReadLine drops the line break that WriteLine added; a wrong key usually surfaces
                ' here as a padding CryptographicException, which also gives "".
                Dim erg As String = liesStreamReader.ReadLine()
                liesStreamReader.Close()
                vMemStreamDES = Nothing
                Return erg
            End If

        Catch ex As Exception
        End Try
        ' Also reached after a caught exception.
        Return ""
    End Function

    ''' <summary>
    ''' XORs the text with a keystream built from the password. The password is stretched to the
    ''' text's length by repeating it, and each of its characters is then lowered by a step that
    ''' counts from 1 to 28 and starts again. A character whose code equals its keystream character
    ''' is copied unchanged instead of becoming code 0. Running the method again with the same
    ''' password restores the text, except for any character of code 0.
    ''' </summary>
    Public Function VernamCode(ByVal sOriginal As String, ByVal sPassword As String) As String
        Dim bOrig As Byte
        Dim bCoded As Byte
        Dim sCoded As String
        Dim lBuffer As Long
        Dim lCount As Long
        Dim lOrigLen As Long

        ' An empty password or empty text gives "" before any loop runs.
        If sPassword = "" Or sOriginal = "" Then VernamCode = "" : Exit Function

        VernamCode = ""
        sCoded = ""
        lBuffer = 1
        ' Runs only when the text is longer than the password. Each pass appends the next
        ' character of the growing string, so "ab" for a five-character text becomes "ababa".
        For lCount = Len(sPassword) + 1 To Len(sOriginal)
            sPassword = sPassword & Mid$(sPassword, lBuffer, 1)
            lBuffer = lBuffer + 1
            If lBuffer > Len(sPassword) Then lBuffer = 1
        Next lCount

        lBuffer = 1
        For lCount = 1 To Len(sPassword)
            ' The step starts at 1 and returns to 1 after 28, so the first keystream character is
            ' the password's code minus 1: "a" (97) gives 96.
            sCoded = sCoded & Chr(Asc(Mid$(sPassword, lCount, 1)) - lBuffer)
            lBuffer = lBuffer + 1
            If lBuffer = 29 Then lBuffer = 1
        Next lCount

        lOrigLen = Len(sOriginal)
        For lCount = 1 To lOrigLen
            bOrig = Asc(Mid$(sOriginal, lCount, 1))
            bCoded = Asc(Mid$(sCoded, lCount, 1))
            ' An equal pair would XOR to 0, so the original character is kept instead.
            If bOrig = bCoded Then
                VernamCode = VernamCode & Chr(bOrig)
            Else
                VernamCode = VernamCode & Chr(bOrig Xor bCoded)
            End If
        Next lCount

        Return VernamCode
    End Function

#End Region

#Region "Vorgeschriebene Implementierung"

    Public Sub Dispose() Implements IDisposable.Dispose

        ' Rufen Sie die Implementierung von Dispose auf, die überschrieben wurde.
        Dispose(True)

        ' Verhindern Sie, dass in diesem Fall der Garbage Collector den Finalizer aufruft.
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Throws ObjectDisposedException naming the runtime type once disposed is True, and does
    ''' nothing otherwise.
    ''' </summary>
    Public Sub CheckIfDisposed()
        ' Wenn bereits ausgeführt, eine Ausnahme auslösen.
        If Me.disposed Then
            Throw New ObjectDisposedException(Me.GetType.ToString, "This object has been disposed.")
        End If
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' Prüfen, ob Dispose bereits zuvor ausgeführt wurde.
        If Not disposed Then
            ' Zuerst verwaltete Objekte freigeben.
            If disposing Then
                ' Alle von dieser Instanz verwendeten Ressourcen freigeben, die IDisposable implementieren;
            End If

            ' Dann alle nicht verwalteten Ressourcen freigeben.
            ' Alle von dieser Instanz verwendeten Windows-Handles freigeben.

            ' Dies wird aufgerufen, wenn die übergeordnete Klasse Finalizer definiert:
            ' Um den anderen Finalizer nicht aufzurufen, muss unbedingt der Basisklasse Finalize verwendet werden.
            MyBase.Finalize()
        End If

        ' Set on every call, including repeated ones, so a second Dispose makes no further change.
        Me.disposed = True
    End Sub
#End Region

End Class

''' <summary>
''' Holds the parts of one mail as public strings. extract or getExtract fills them; a field that is
''' not found stays "" or keeps its value from an earlier run.
''' </summary>
Public Class class_emailinhalt2 : Implements IDisposable

    Public email_date As String = ""

    'sollte private sein
    Private emailInhalt As String = ""

    Public email_von As String = ""

    Public email_an As String = ""

    Public email_mime As String = ""

    Public email_subject As String = ""

    Public email_body_text As String = ""

    Public email_body_html As String = ""

    Public email_anhang_art As String = ""
    Public email_anhang_name As String = ""
    Public email_anhang_mime As String = ""

    ''' <summary>
    ''' email_trenner1 takes the first declared boundary and email_trenner2 the last; only
    ''' email_trenner2 is used to cut the parts.
    ''' </summary>
    Public email_trenner1 As String = ""
    Public email_trenner2 As String = ""

    ''' <summary>
    ''' The mail's parts, keyed 0, 1, 2 in the order found; getAnzahlAnhang fills it and
    ''' getInhaltAnhang reads it.
    ''' </summary>
    Private teileArray As SortedList

    ''' <summary>
    ''' anhang entries keyed 0, 1, 2 in the order added; it is replaced by a new list on each run
    ''' that reaches the body step.
    ''' </summary>
    Public email_anhang_Liste As SortedList

    ''' <summary>
    ''' A name containing "_n.mail" is read as plain text and any other name through Decrypt, which
    ''' yields "" for bad input. The text is kept in emailInhalt, where getAnzahlAnhang reads it.
    ''' </summary>
    Sub extract(ByVal pfad)
        Using lesen As New class_save_read
            If pfad.ToString.IndexOf("_n.mail") > -1 Then
                emailInhalt = lesen.leseIniK(pfad)
            Else
                emailInhalt = lesen.leseIniK_Crypt(pfad)
            End If
        End Using
        getExtract(emailInhalt)
    End Sub

    ''' <summary>
    ''' The parameter hides the field, so the headers are parsed from the text passed in, while the
    ''' multipart split reads the field; for multipart text the field must therefore already be
    ''' filled, as extract does.
    ''' </summary>
    Sub getExtract(ByVal emailInhalt)
        ' A missing header makes Substring throw, and the empty Catch ends the run with no
        ' message, leaving the remaining fields as they were.
        Try
            If emailInhalt.IndexOf("boundary=") > -1 Then
                ' +10 skips the ten characters of boundary= and its opening quote, and the closing
                ' quote ends the value; boundary="abc" gives abc.
                email_trenner1 = emailInhalt.Substring(emailInhalt.ToLower.IndexOf("boundary=" & Chr(34)) + 10)
                email_trenner1 = email_trenner1.Substring(0, email_trenner1.IndexOf(Chr(34)))
                email_trenner2 = emailInhalt.Substring(emailInhalt.ToLower.LastIndexOf("boundary=" & Chr(34)) + 10)
                email_trenner2 = email_trenner2.Substring(0, email_trenner2.IndexOf(Chr(34)))
            End If

            If emailInhalt.ToLower.IndexOf("content-type:") > -1 Then
                ' +13 skips "content-type:" and the value ends at the first ";". A Content-Type
                ' without ";" makes Substring throw into the Catch, and the leading space is
                ' removed later by Trim.
                email_mime = emailInhalt.Substring(emailInhalt.ToLower.IndexOf("content-type:") + 13)
                email_mime = email_mime.Substring(0, email_mime.IndexOf(";"))
            End If

            ' Subject is searched anywhere in the text, not only at a line start; +8 keeps the
            ' leading space, and the value ends at the next CR.
            email_subject = emailInhalt.Substring(emailInhalt.ToLower.IndexOf("subject:") + 8)
            email_subject = email_subject.Substring(0, email_subject.IndexOf(Chr(13)))
            ' Headers are found at a line start only; the LF put in front lets the first line match.
            email_von = emailInhalt.Substring((vbLf & emailInhalt).ToLower.IndexOf(vbLf & "from:") + 6)
            email_von = email_von.Substring(0, email_von.IndexOf(Chr(13))).Trim
            ' The index found in the LF-prefixed copy equals where the header starts in the
            ' original, so adding 3, the length of "to:", lands just after the colon.
            email_an = emailInhalt.Substring((vbLf & emailInhalt).ToLower.IndexOf(vbLf & "to:") + 3)
            email_an = email_an.Substring(0, email_an.IndexOf(Chr(13))).Trim
            email_date = emailInhalt.Substring((vbLf & emailInhalt).ToLower.IndexOf(vbLf & "date:") + 5)
            email_date = email_date.Substring(0, email_date.IndexOf(Chr(13))).Trim

            ' Only a multipart/mixed mail is cut into parts; any other mail takes its body from
            ' the whole text.
            If email_mime.Trim = "multipart/mixed" Then
                getAnzahlAnhang()
            Else
                email_anhang_Liste = New SortedList
                getBodyText(emailInhalt)
                If email_body_text.IndexOf(vbNewLine & "." & vbNewLine) > -1 Then
                    MsgBox("super")
                End If
                If email_body_text.IndexOf(".") > -1 Then
                    If email_body_text.IndexOf(".") = email_body_text.Length - 1 Then
                        email_body_text = email_body_text.Substring(0, email_body_text.Length - 2)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub getAnzahlAnhang()
        Try
            ' The string argument converts to its first character, CR, so the text is cut at CR
            ' and every piece after the first still starts with its LF.
            Dim strArray() As String = emailInhalt.Split(vbCrLf)
            teileArray = New SortedList
            Dim test As String = ""
            For Each s As String In strArray
                ' A line containing the boundary closes the part gathered so far and stores it
                ' under the next number. The preamble therefore becomes part 0, and the closing
                ' "--boundary--" line ends the last part.
                If s.IndexOf("--" & email_trenner2) > -1 Then
                    Dim p As Integer = teileArray.Count
                    teileArray.Add(p, test)
                    test = ""
                Else
                    ' Split took the CR away; it is put back, so getBodyText finds "bit" & vbCr.
                    test &= s & vbCr
                End If
            Next
            ' Text after the last boundary line is not stored.
            getInhaltAnhang()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Tests each part in order and sends it to at most one place: any "&lt;html&gt;" makes it the
    ''' HTML body; otherwise an exact-case "Content-Type: text/plain;" makes it the text body;
    ''' otherwise an exact-case attachment disposition adds it to email_anhang_Liste. A later match
    ''' overwrites an earlier body.
    ''' </summary>
    Private Sub getInhaltAnhang()
        Try
            email_anhang_Liste = New SortedList
            For i As Integer = 0 To teileArray.Count - 1

                If teileArray.Item(i).ToLower.IndexOf("<html>") > -1 Then
                    email_body_html = teileArray.Item(i)
                ElseIf teileArray.Item(i).IndexOf("Content-Type: text/plain;") > -1 Then
                    getBodyText(teileArray.Item(i))
                ElseIf teileArray.Item(i).IndexOf("Content-Disposition: attachment;") > -1 Then
                    getExtractAnhang(teileArray.Item(i))
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The body starts after the first "bit" followed by CR, which ends a header such as "7bit" or
    ''' "8bit", and is trimmed; without that marker email_body_text keeps its previous value.
    ''' </summary>
    Private Sub getBodyText(ByVal textI As String)
        If textI.IndexOf("bit" & vbCr) > -1 Then
            email_body_text = textI.Substring(textI.IndexOf("bit" & vbCr) + 3).Trim
        End If

    End Sub

    ''' <summary>
    ''' The locals hide the fields of the same names, so only email_anhang_Liste changes. The MIME
    ''' value keeps the text from the "/" on, so "image/png;" gives "/png", and the content is
    ''' everything after the file name's closing quote, trimmed. Any failure returns Nothing and
    ''' adds no entry.
    ''' </summary>
    Private Function getExtractAnhang(ByVal textI)
        Try

            Dim email_anhang_name As String = ""
            Dim email_anhang_art As String = ""
            Dim email_anhang_mime As String = ""
            Dim email_body_text As String = ""
            email_anhang_mime = textI.Substring(textI.IndexOf("Content-Type:") + 13)
            email_anhang_mime = email_anhang_mime.Substring(email_anhang_mime.IndexOf("/"))
            email_anhang_mime = email_anhang_mime.Substring(0, email_anhang_mime.IndexOf(";"))
            ' +10 skips filename= and its opening quote.
            email_anhang_name = textI.Substring(textI.IndexOf("filename=" & Chr(34)) + 10)
            email_anhang_name = email_anhang_name.Substring(0, email_anhang_name.IndexOf(Chr(34)))
            ' LastIndexOf finds the last quoted occurrence of the name, and adding its length plus
            ' 1 steps past the name and its closing quote.
            Dim i As Integer = textI.ToString.LastIndexOf(email_anhang_name & Chr(34)) + (email_anhang_name).Length + 1
            email_body_text = textI.Substring(i).ToString.Trim
            email_anhang_Liste.Add(email_anhang_Liste.Count, New anhang(email_anhang_name, email_anhang_art, email_body_text, email_anhang_mime))
            Return ""
        Catch ex As Exception
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed rest of wortI after the first trennI. When trennI is absent, IndexOf
    ''' gives -1, so the rest starts at trennI's length minus 1.
    ''' </summary>
    Private Function getWort(ByVal trennI, ByVal wortI)

        Return wortI.Substring(wortI.IndexOf(trennI) + trennI.ToString.Length).Trim

    End Function


    ''' <summary>
    ''' Reverses by UTF-16 code units, so the two halves of a surrogate pair come out swapped; empty
    ''' input gives "".
    ''' </summary>
    Public Function ReverseString(ByVal Value As String) As String
        Dim SB As New System.Text.StringBuilder
        For I As Integer = Value.Length - 1 To 0 Step -1
            SB.Append(Value.Chars(I))
        Next
        Return SB.ToString
    End Function

#Region "IDisposable Support"
    ' Dient zur Erkennung überflüssiger Aufrufe.
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only marks the instance, which holds no disposable members, so ending a Using block just
        ' ends its use.
        If Not Me.disposedValue Then
            If disposing Then
                ' Verwalteten Zustand löschen (verwaltete Objekte).
            End If

            ' Vom Benutzer freigegebene Ressourcen freigeben (nicht verwaltete Objekte).
            ' Große Felder auf NULL festlegen.
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Platzieren Sie den Bereinigungscode in der obigen Dispose(disposing As Boolean) Routine.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region


End Class
