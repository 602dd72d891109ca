Imports System.Net
Imports System.Text
Imports System.Net.Sockets
Imports System.Threading
Imports System.IO
Imports System.Security.Cryptography
Imports System

''' <summary>
''' Serves one POP3 session on a socket that is already accepted. ProcessRequest sends the greeting,
''' then passes each received chunk to popCommand until QUIT or the end of the connection. The login
''' state (loginName, zeitStempel) and the mailbox list arrayL carry over from one command to the
''' next.
''' </summary>
Public Class class_Client_popup

    Dim UserList As SortedList = New SortedList()
    ''' <summary>
    ''' Raised for each logged step: the raw command, selected replies and errors. A host can use it
    ''' to show the session.
    ''' </summary>
    Public Shadows Event anzFolge(ByVal e As class_MeineArgs_base_popup)
    ''' <summary>
    ''' Raised with "start", the client address and user@serverName once USER or APOP accepts a
    ''' mailbox name.
    ''' </summary>
    Public Shadows Event anzStatistikPOP3(ByVal e As class_statistikPOP3)

    Private dataSocket As Socket
    ''' <summary>
    ''' resetDefault copies this start folder back into currentPath, and "/" back into
    ''' currentPathStr.
    ''' </summary>
    Private rootPath As String = "D:\ftp\"
    Private currentPath As String = rootPath 'Global file Path
    Private currentPathStr As String = "/" 'Global file Path
    Private mailfrom As String = Nothing
    Private rcptto As String = Nothing
    Private loginName As String = Nothing
    Private loginHost As String = Nothing
    Private emailInhalt As String = ""

    Private empfangeEmail As Boolean
    Private blnBinary As Boolean
    Private client As TcpClient
    Private clientIP As String = Nothing
    Private dataPort As Integer
    Private ClientID As Guid = Guid.NewGuid
    Private nummer As Integer
    Private clientSocket As Socket
    Private serverUser As String = ""
    Private serverName As String
    ''' <summary>
    ''' Greeting token of the form &lt;time@serverName&gt;, set once in ProcessRequest. APOP checks
    ''' the client's digest against this value, so it must not change during the session.
    ''' </summary>
    Private zeitStempel As String
    ''' <summary>
    ''' Mailbox list keyed by integer message number. Each item exposes b (size in bytes), name or
    ''' Name, and fullName. APOP or PASS fills it, and STAT, LIST, UIDL, RETR and DELE read it.
    ''' </summary>
    Private arrayL As New SortedList()
    ''' <summary>
    ''' PASS fills this from getMailAngezeigt.
    ''' </summary>
    Private arrayLAng As New SortedList()
    Private arrayEmail As SortedList
    Private arrayEmailGesperrt As SortedList
    Private pfadMail As String
    Private pfadProtokoll As String

    Private lastBefehl As String = ""

    Private anzahlRet As Integer = 0

    ''' <summary>
    ''' Only stores the socket, the peer address, the port and the server settings. Nothing is sent
    ''' until ProcessRequest runs. showData later uses dataPort.
    ''' </summary>
    Public Sub New(ByVal nummerI As Integer, ByVal soI As Socket, ByVal addressI As String, ByVal portI As Integer, ByVal argsI As class_uebergabeArgs)

        nummer = nummerI
        clientSocket = soI
        clientIP = addressI
        dataPort = portI
        serverName = argsI.serverName
        arrayEmail = argsI.arrayEmail
        arrayEmailGesperrt = argsI.arrayEmailGesperrt
        pfadMail = argsI.pfadEmail

    End Sub
    ''' <summary>
    ''' Closing the socket makes a pending Receive in ProcessRequest throw or return 0, which ends
    ''' its loop.
    ''' </summary>
    Public Sub closeConnect()
        clientSocket.Close()
    End Sub
    ''' <summary>
    ''' Each reply is one send of the text plus CRLF, encoded with the system default code page.
    ''' Multi-line replies already joined with CRLF go out in the same single send.
    ''' </summary>
    Public Sub showMessage(ByVal Msg As String)
        Dim b As Byte() = Encoding.Default.GetBytes(Msg & vbCrLf)
        clientSocket.Send(b, 0, b.Length, SocketFlags.None)
    End Sub
    ''' <summary>
    ''' Shows the last 15 characters, each with its character code, in a message box. The input must
    ''' be at least 15 characters long, or Substring throws.
    ''' </summary>
    Private Sub anzeigeASC2(ByVal anzeige)
        Dim zz As String = ""
        Dim ii As Integer = anzeige.Length - 15
        Dim iiM As Integer = anzeige.Length - 1
        Dim i As Integer = ii
        While i <= iiM
            zz += Asc(anzeige.Substring(i, 1)) & " " & anzeige.Substring(i, 1) & vbCrLf
            i += 1
        End While
        MsgBox(zz)
    End Sub
    ''' <summary>
    ''' Drops the last three characters and appends CRLF "." CRLF. For example, "Hello!" &amp;
    ''' vbCrLf (8 chars) becomes "Hello" &amp; vbCrLf &amp; "." &amp; vbCrLf.
    ''' </summary>
    Public Sub showMessageMails(ByVal Msg As String)
        Msg = Msg.Substring(0, Msg.Length - 3)
        Msg += vbCrLf & "." & vbCrLf
        Dim a As Thread
        a = Thread.CurrentThread
        Dim b As Byte() = Encoding.Default.GetBytes(Msg)
        SyncLock a

            clientSocket.Send(b, 0, b.Length, SocketFlags.None)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Each Receive result, up to 256 bytes, is handled as one whole command line.
    ''' </summary>
    Public Sub ProcessRequest()
        Dim count As Integer
        Dim buffer As Byte() = New Byte(255) {}
        Dim command As String = Nothing

        Dim messageA As String
        ' Uses the time of day with the colons removed. For example, 14:03:07.1234567 gives
        ' <140307.1234567@serverName>.
        zeitStempel = "<" & DateAndTime.Now.TimeOfDay.ToString.Replace(":", "") & "@" & serverName & ">"
        messageA = "+OK " & zeitStempel & ", POP3 server ready."
        showMessage(messageA)
        command = ""
        ' The loop ends when command starts with "quit". That happens when the client sends QUIT,
        ' on a zero-byte read, or on any receive error.
        While Not command.ToLower.StartsWith("quit")

            Try
                count = clientSocket.Receive(buffer, SocketFlags.None)
                ' A zero-byte read means the peer has shut down its side.
                If count = 0 Then
                    command = "quit"
                    Continue While
                End If
                ' Decoded as ASCII, so bytes above 127 turn into "?".
                command = Encoding.ASCII.GetString(buffer, 0, count)
                popCommand(command)

            Catch ex As Exception

                command = "quit"
            End Try

        End While

        Try

            ' The socket is closed here only if it is still connected, because QUIT inside
            ' popCommand has already closed it.
            If clientSocket.Connected Then
                clientSocket.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)


        End Try
    End Sub

    ''' <summary>
    ''' Converts up to Anzahl bytes to characters one by one with Chr, stopping at the first zero
    ''' byte. For example, bytes 72,105,0,65 with Anzahl 4 give "Hi".
    ''' </summary>
    Public Function ByteToText(ByVal Bytes() As Byte, ByVal Anzahl As Integer) As String
        Dim sBuilder As New System.Text.StringBuilder
        Dim i As Integer
        For i = 0 To Anzahl - 1

            If Bytes(i) = 0 Then Exit For


            sBuilder.Append(Chr(Bytes(i)))


        Next


        Return sBuilder.ToString()

    End Function

    ''' <summary>
    ''' Appends each read of up to 1025 bytes from the TcpClient stream to a growing array. It keeps
    ''' reading while more data is already waiting.
    ''' </summary>
    Private Function ReceiveData() As Byte()
        Dim stream As NetworkStream = client.GetStream()
        Dim buffer(1024) As Byte
        Dim numberOfBytesRead As Integer = 0

        Dim integralMessage(-1) As Byte

        Do
            numberOfBytesRead = stream.Read(buffer, 0, buffer.Length)
            ' Grows the array by the count just read, and the copy starts at the old length. For
            ' example, 1025 held plus 300 read gives length 1325, with the copy landing at index
            ' 1025.
            ReDim Preserve integralMessage(integralMessage.Length + numberOfBytesRead - 1)
            Array.Copy(buffer, 0, integralMessage, integralMessage.Length - numberOfBytesRead, numberOfBytesRead)
        Loop While stream.DataAvailable

        Return integralMessage
    End Function

    ''' <summary>
    ''' The first space-separated word, lower-cased, picks the branch, and its arguments come from
    ''' the same split. Any exception inside the Try becomes an -Err reply, so the session keeps
    ''' running.
    ''' </summary>
    Private Sub popCommand(ByVal cmd As String)
        Dim command As String = Nothing

        If cmd = Nothing Then
            cmd = ""
        End If
        RaiseEvent anzFolge(New class_MeineArgs_base_popup("cmd " + cmd))
        Try
        ' Splits on single spaces, so "list  2" with two spaces yields an empty second part. CInt
        ' then throws, and the catch replies -Err.
        Dim commands As String() = cmd.Trim.Split(" ")
        command = commands(0).ToLower.Trim
        RaiseEvent anzFolge(New class_MeineArgs_base_popup("C: " + cmd))
        ' Clears the login, replies and closes the socket. ProcessRequest then stops, because the
        ' command text starts with "quit".
        If command = "quit" Then
            loginName = Nothing
            showMessage("+OK bye")
            RaiseEvent anzFolge(New class_MeineArgs_base_popup("Verbindung wird beendet."))
            clientSocket.Close()
        ElseIf command = "user" And commands.Length > 1 Then
            If Not istPostfachName(commands(1)) Then
                loginName = Nothing
                showMessage("-Err unknown user.")
                Exit Sub
            End If
            showMessage("+OK " & commands(1) & " is known here.")
            loginName = commands(1)
            RaiseEvent anzStatistikPOP3(New class_statistikPOP3("start", clientIP, loginName + "@" + serverName))

        ElseIf command = "apop" And commands.Length > 1 Then
            If Not istPostfachName(commands(1)) Then
                loginName = Nothing
                showMessage("-Err no password ok.")
                Exit Sub
            End If
            loginName = commands(1)
            RaiseEvent anzStatistikPOP3(New class_statistikPOP3("start", clientIP, loginName + "@" + serverName))

            Dim pfadPASS As String
            ' Each mailbox keeps its password file in a folder named after the login, under
            ' pfadMail.
            pfadPASS = pfadMail & "\" & loginName & "\password.txt"
            Using sr As New class_save_read
                If Not sr.checkPerAPOP(zeitStempel, pfadPASS, commands(2)) Then
                    showMessage("-Err no password ok.")
                    Exit Sub
                End If
            End Using
            ' After APOP, the list comes from getMail. PASS uses getMailAngezeigtSave instead, so
            ' the two logins can show different lists.
            Using sr As New class_getMailInfo(loginName, pfadMail)
                arrayL = sr.getMail
            End Using
            Dim anzahlM As Integer = 0 ' byte 

            ' Total size is the sum of each item's b. PASS, STAT and LIST compute the same sum
            ' again.
            For Each a_key As Integer In arrayL.Keys
                anzahlM += arrayL.Item(a_key).b
            Next
            showMessage("+OK " & loginName & "'s maildrop has " & arrayL.Count & " messages (" & anzahlM & " byte).")

        ElseIf command = "pass" And commands.Length > 1 Then
            ' loginName stays Nothing until USER accepts a name, and a rejected USER resets it.
            If loginName = Nothing Then
                showMessage("-Err Please tell me who you are first.")
                Exit Sub
            End If


            Dim pfadPASS, str As String
            pfadPASS = pfadMail & "\" & loginName & "\password.txt"
            Using sr As New class_save_read
                ' The password is the rest of the line, as typed.
                If Not sr.checkPerPASS(pfadPASS, cmd.Trim.Substring(5)) Then
                    showMessage("-Err no password ok.")
                    Exit Sub
                End If
            End Using
            Using sr As New class_getMailInfo(loginName, pfadMail)
                arrayL = sr.getMailAngezeigtSave


                arrayLAng = sr.getMailAngezeigt ' Anzeigte Mails
            End Using
            Dim anzahlM As Integer = 0 ' byte
            For Each a_key As Integer In arrayL.Keys
                anzahlM += arrayL.Item(a_key).b
            Next
            ' For example, three messages of 400 bytes each give "+OK Wecome! 3 messages (1200
            ' byte)".
            str = "+OK Wecome! " & arrayL.Count & " messages (" & anzahlM & " byte)"
            showMessage(str)
            RaiseEvent anzFolge(New class_MeineArgs_base_popup("S" + str))

        ElseIf command = "capa" Then
            Dim str As String
            ' CAPA announces only USER, as a multi-line reply closed by a "." line.
            str = "+OK" & vbCrLf & "USER" & vbCrLf & "."

            showMessage(str)
            RaiseEvent anzFolge(New class_MeineArgs_base_popup("S:" + str))
        ElseIf command = "stat" Then
            Dim anzahlM As Integer = 0 ' byte
            Dim str As String

            For Each a_key As Integer In arrayL.Keys
                anzahlM += arrayL.Item(a_key).b
            Next
            ' For example, messages of 1500 and 2000 bytes give "+OK 2 3500".
            str = "+OK " & arrayL.Count & " " & anzahlM

            showMessage(str)
            RaiseEvent anzFolge(New class_MeineArgs_base_popup("S:" + str))
        ElseIf command = "auth" Then

            showMessage("+OK" & vbCrLf & "USER" & vbCrLf & ".")

        ElseIf command = "help" Then

            showMessage("+OK" & vbCrLf & ".")
        ElseIf command = "list" Then
            ' SortedList.Item returns Nothing for a number that is not in the list. Reading .b on
            ' it then throws, and the catch answers -Err.
            If commands.Length > 1 Then
                showMessage("+OK " & commands(1) & " " & arrayL.Item(CInt(commands(1))).b & " byte ")
            Else
                Dim anzahlM As Integer = 0 ' byte
                Dim str As String
                Dim mailL As String = ""
                For Each a_key As Integer In arrayL.Keys
                    anzahlM += arrayL.Item(a_key).b
                    ' Each line reads "number size byte ". For example, key 1 of 1500 bytes gives
                    ' "1 1500 byte ".
                    mailL += a_key & " " & arrayL.Item(a_key).b & " byte " & vbCrLf
                Next
                str = "+OK " & arrayL.Count & " messages (" & anzahlM.ToString & " byte)" & vbCrLf & mailL & "."
                showMessage(str)
                RaiseEvent anzFolge(New class_MeineArgs_base_popup("S:" + str))
            End If
        ElseIf command = "uidl" Then
            If commands.Length > 1 Then
                ' The item's file name serves as the message's unique id.
                showMessage("+OK " & commands(1) & " " & arrayL.Item(CInt(commands(1))).name)
            Else
                Dim str As String
                Dim mailL As String = ""
                For Each a_key As Integer In arrayL.Keys
                    mailL += a_key & " " & arrayL.Item(a_key).name & vbCrLf

                Next
                str = "+OK" & vbCrLf & mailL & "."
                showMessage(str)
                RaiseEvent anzFolge(New class_MeineArgs_base_popup("S:" + str))
            End If
        ElseIf command = "retr" Then


            ' Runs only with an argument and a non-empty list.
            If commands.Length > 1 And arrayL.Count > 0 Then
                Dim mailPfad As String = arrayL.Item(CInt(commands(1))).fullName
                Dim data1 As String = ""
                Dim pfadNeu As String = ""
                Using sr As New class_save_read
                    ' The file name suffix picks the reader: "_n.mail" uses leseIniK and "_j.mail"
                    ' uses leseIniK_Crypt. Both set pfadNeu to the same file name inside the
                    ' login's "_angezeigt" folder, with dots in the login replaced by underscores.
                    If mailPfad.IndexOf("_n.mail") > -1 Then
                        data1 = sr.leseIniK(mailPfad)
                        pfadNeu = pfadMail & "\" & loginName.Replace(".", "_") & "_angezeigt\" & arrayL.Item(CInt(commands(1))).Name
                    End If
                    If mailPfad.IndexOf("_j.mail") > -1 Then
                        data1 = sr.leseIniK_Crypt(mailPfad)
                        pfadNeu = pfadMail & "\" & loginName.Replace(".", "_") & "_angezeigt\" & arrayL.Item(CInt(commands(1))).Name
                    End If
                End Using

                ' Content of 20 characters or fewer is answered with a bare "+OK" and no message
                ' text.
                If data1.Length > 20 Then
                    Dim Info = New FileInfo(pfadNeu)
                    ' Creates an empty marker file in the "_angezeigt" folder to record that the
                    ' message was shown. Dispose releases the handle at once.
                    If Not Info.Exists Then
                        Info.Create().Dispose()
                    End If

                    showMessageMails("+OK " & arrayL.Item(CInt(commands(1))).b & " byte " & vbCrLf & data1)
                    RaiseEvent anzFolge(New class_MeineArgs_base_popup("+OK " & arrayL.Item(CInt(commands(1))).b & " byte "))
                Else
                    showMessage("+OK")
                End If


            End If

        ElseIf commands.Length > 1 And arrayL.Count = 0 Then
            showMessage("-Err no such message.")
        ElseIf command = "dele" Then

            ' DELE removes the file at once, plus its marker, without waiting for QUIT. The key is
            ' removed and not renumbered, so the remaining messages keep their numbers.
            If commands.Length > 1 Then


                RaiseEvent anzFolge(New class_MeineArgs_base_popup(arrayL.Item(CInt(commands(1))).fullName))
                Dim mailPfad As String = arrayL.Item(CInt(commands(1))).fullName

                Dim deleteInfo As New FileInfo(mailPfad)
                deleteInfo.Delete()
                ' ordner angezeigt löschen
                Dim pfadLöschen As String = pfadMail & "\" & loginName.Replace(".", "_") & "_angezeigt\" & arrayL.Item(CInt(commands(1))).Name
                deleteInfo = New FileInfo(pfadLöschen)
                If deleteInfo.Exists Then
                    deleteInfo.Delete()
                End If
                arrayL.Remove(CInt(commands(1)))
                showMessage("+OK message " & commands(1) & " deleted")
            End If
        Else
            showMessage("-Err no command")
        End If
        Catch ex As Exception
            ' A bad argument or a missing file gets an error reply; the session goes on.
            showMessage("-Err " & ex.Message)
            RaiseEvent anzFolge(New class_MeineArgs_base_popup("Fehler " & ex.Message))
        End Try

    End Sub
    ''' <summary>
    ''' Accepts a name only if it is non-empty, not made only of dots, and free of characters
    ''' invalid in file names, so it can be used as a folder under pfadMail. For example, "anna"
    ''' passes, while ".." and "a\b" fail.
    ''' </summary>
    Private Function istPostfachName(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) OrElse name.Trim("."c).Length = 0 Then
            Return False
        End If
        Return name.IndexOfAny(Path.GetInvalidFileNameChars()) = -1
    End Function
    ''' <summary>
    ''' Returns True only when the last five characters are CR, LF, ".", CR, LF. Text shorter than
    ''' five characters makes Substring throw.
    ''' </summary>
    Private Function checkLastStellen(ByVal textI) As Boolean
        Dim text As String = textI
        Dim anzahl As Integer = 0
        If textI.substring(textI.length - 1, 1) = ChrW(10) Then
            anzahl += 1
        End If

        If textI.substring(textI.length - 2, 1) = ChrW(13) Then
            anzahl += 1
        End If
        If textI.substring(textI.length - 3, 1) = "." Then
            anzahl += 1
        End If

        If textI.substring(textI.length - 4, 1) = ChrW(10) Then
            anzahl += 1
        End If

        If textI.substring(textI.length - 5, 1) = ChrW(13) Then
            anzahl += 1
        End If
        If anzahl = 5 Then
            Return True
        Else

            Return False
        End If

    End Function
    Public Sub showData(ByVal Msg As String)

        Dim dataBytes As Byte()
        Dim localAddress As IPAddress = IPAddress.Parse("127.0.0.1")
        ' Integer.Parse receives dataPort converted to a string and turns it back into the same
        ' Integer.
        Dim dataEndPoint As New IPEndPoint(localAddress, Integer.Parse(dataPort))
        Try
            Dim a As Thread

            a = Thread.CurrentThread

            dataBytes = Encoding.Default.GetBytes(Msg)

            dataSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            dataSocket.Connect(dataEndPoint)
            SyncLock a
                dataSocket.Send(dataBytes, 0, dataBytes.Length, SocketFlags.None)
                RaiseEvent anzFolge(New class_MeineArgs_base_popup(Msg))

                dataSocket.Close()

            End SyncLock

        Catch ex As Exception

            MsgBox("fehler " & ex.Message)
            RaiseEvent anzFolge(New class_MeineArgs_base_popup(ex.StackTrace.ToString))
            dataSocket.Close()
        End Try


    End Sub
    ''' <summary>
    ''' Puts currentPath and currentPathStr back to the root and reports the new path through
    ''' anzFolge.
    ''' </summary>
    Public Sub resetDefault()

        currentPath = rootPath
        currentPathStr = "/"
        RaiseEvent anzFolge(New class_MeineArgs_base_popup("currentPath: " & currentPath))
    End Sub

    ''' <summary>
    ''' Text form of the GUID created with the instance. It stays the same for the whole session.
    ''' </summary>
    Public ReadOnly Property ID() As String
        Get

            Return ClientID.ToString
        End Get

    End Property

    Public ReadOnly Property getIP() As String
        Get


            Return clientIP
        End Get

    End Property

End Class
