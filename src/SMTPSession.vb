Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO

''' <summary>
''' Runs one SMTP conversation over a single accepted socket. startSession reads raw chunks and
''' passes them to smtpCommand until an accepted DATA switches it to collecting the message body.
''' Once the closing dot line arrives, the body is written to a folder chosen from the MAIL and RCPT
''' addresses. loginHost, loginHostTo, loginNameTo, mailfrom and rcptto carry state from the MAIL
''' and RCPT steps into the write step, so those commands must succeed before DATA.
''' </summary>
Public Class SMTPSession

 'definiert e PopS-ServerZahlEvent
    Event POPS(ByVal e As args)
    ''' <summary>
    ''' Raised at most once per session, at the first accepted RCPT, with the sender and recipient
    ''' addresses.
    ''' </summary>
    Event anzStatistikSMTP(ByVal e As class_statistikSMTP)
    Dim tcpC As Socket
    Dim cAdress As String
    Dim cPort As String
    Dim zeitStempel As String
    ''' <summary>
    ''' Lower-case verb to canned reply. smtpCommand looks up only the first lower-cased word of a
    ''' line, so keys must stay lower-case. A verb missing here gets "250 no command." before any
    ''' other branch is tried.
    ''' </summary>
    Dim SLCommands As SortedList = New SortedList
    Dim user As SortedList = New SortedList
    Dim arrayL As SortedList = New SortedList
    ''' <summary>
    ''' True from an accepted DATA until the terminating dot line. While it is set, every received
    ''' chunk is appended to inhaltMail instead of being parsed as a command.
    ''' </summary>
    Dim empfangeMail As Boolean = False
    Dim inhaltMail As String = ""
    Dim mailfrom As String = Nothing
    Dim rcptto As String = Nothing
    Dim loginName As String = Nothing
    Dim loginHost As String = Nothing
    Dim loginNameTo As String = Nothing
    Dim loginHostTo As String = Nothing
    Dim arrayEmail As SortedList
    Dim arrayEmailGesperrt As SortedList
    Dim email_pfad As String
    Dim emailInhalt As String = ""
    Dim empfangeEmail As Boolean
    ''' <summary>
    ''' Cleared after the first accepted RCPT so the statistics event fires only once, even when
    ''' several recipients are given.
    ''' </summary>
    Dim checkGesendet As Boolean = True
    Dim _e As container_smtp_server_empfangen

    Public Delegate Sub SetTextCallback_POPS(ByVal text_base As String)

    ''' <summary>
    ''' Only the client socket is taken from e2. The address lists, mail folder and crypt flag come
    ''' from e, which is kept in _e for the file-writing step.
    ''' </summary>
    Sub New(ByVal e2 As container_smtp_server_empfangen, ByVal e As container_smtp_server_empfangen)
        tcpC = e2.cSocket
        arrayEmail = e.arrayEmail
        arrayEmailGesperrt = e.arrayEmailGesperrt
        email_pfad = e.email_pfad
        _e = e
        SLCommands.Add("capa", "+OK" + vbCrLf + "USER" + vbCrLf + "." + vbCrLf)
        SLCommands.Add("help", "+OK" + vbCr + "EHLO" + vbCrLf + "." + vbCrLf)
        SLCommands.Add("user", "+OK")
        SLCommands.Add("pass", "+OK")
        SLCommands.Add("mail", "250 OK")
        SLCommands.Add("rcpt", "250 Accepted.")
        SLCommands.Add("data", "354 send data and close <crlf>.<crlf>.")
        SLCommands.Add("ehlo", "250 EHLO.")
        SLCommands.Add("rset", "250 OK")
        SLCommands.Add("auth", "USER")
        SLCommands.Add("quit", "221 bye")
        user.Add("mailuser", "PASSWORD_PLACEHOLDER")
    End Sub

    ''' <summary>
    ''' Loops on the calling thread until a chunk starts with "quit", a read returns zero bytes (the
    ''' peer closed), or any exception occurs. It then closes the socket.
    ''' </summary>
    Sub startSession()
        Dim anzBytes As Integer
        Dim cmd As String
        ' A read takes at most 256 bytes. A command or body line may therefore arrive split over
        ' several reads, or several lines may come in one read.
        Dim byte_array As Byte() = New Byte(255) {}
        cmd = Nothing
        showMessage("220 ixriro.de ESMTP Server ready.")
        cmd = ""
        While Not cmd.ToLower.StartsWith("quit")
            Try
                anzBytes = tcpC.Receive(byte_array, SocketFlags.None)
                If anzBytes = 0 Then
                    cmd = "quit"
                    Continue While
                End If
                ' ISO-8859-1 maps each byte to exactly one character, so the string length equals
                ' the byte count.
                cmd = System.Text.Encoding.GetEncoding("ISO-8859-1").GetString(byte_array, 0, anzBytes)
                If empfangeMail Then
                    RaiseEvent POPS(New args("mail:" & cmd.ToString & " " & cmd.Length.ToString))

                    inhaltMail += cmd
                    Dim cc As String = ""
                    For i = 0 To cmd.Length - 1
                        cc += cmd.Substring(i, 1) & " " & Asc(cmd.Substring(i, 1)) & vbCrLf   'mit leerzeichen spttrennen
                    Next

                    ' The terminator may come in a read of its own, so it is looked for at the end of
                    ' all data received so far.
                    If inhaltMail.Length >= 4 Then

                        ' Tests whether the stored text ends with LF "." CR LF. For example, a
                        ' body "Hi" CR LF "." CR LF matches on its last four characters. The
                        ' terminator stays part of the saved content.
                        If inhaltMail.Substring(inhaltMail.Length - 4, 1) = vbLf And inhaltMail.Substring(inhaltMail.Length - 3, 1) = "." And inhaltMail.Substring(inhaltMail.Length - 2, 1) = vbCr And inhaltMail.Substring(inhaltMail.Length - 1, 1) = vbLf Then

                            Dim pfad As String = _e.email_pfad & "\"
                            Dim myDirInfo As DirectoryInfo
                            myDirInfo = New DirectoryInfo(pfad)
                            If Not myDirInfo.Exists Then
                                myDirInfo.Create()
                            End If
                            ' If the trimmed sender and recipient hosts differ, the mail goes to
                            ' the sendewww subfolder. Otherwise it goes to a subfolder named after
                            ' the recipient's local part. Trim matters because the RCPT host can
                            ' still carry a trailing CR.
                            If loginHost.Trim <> loginHostTo.Trim Then
                                pfad += "sendewww\"
                            Else
                                ' Both paths are made absolute so that a local part such as ".."
                                ' that resolves outside the base folder is refused. The
                                ' IOException is caught by the loop's handler, which ends the
                                ' session.
                                Dim basisVoll As String = Path.GetFullPath(pfad)
                                Dim zielVoll As String = Path.GetFullPath(pfad & loginNameTo.Trim & "\")
                                If Not zielVoll.StartsWith(basisVoll, StringComparison.OrdinalIgnoreCase) Then
                                    Throw New IOException("Recipient folder is outside the mail folder.")
                                End If
                                pfad += loginNameTo.Trim & "\"
                            End If
                            myDirInfo = New DirectoryInfo(pfad)
                            If Not myDirInfo.Exists Then
                                myDirInfo.Create()
                            End If
                            ' The name is the current time down to milliseconds, with month
                            ' through second padded to two digits and milliseconds to three. For
                            ' example, 09:05:03.042 contributes "090503042" after the date part.
                            ' The year is not padded.
                            Dim dateiname As String = pfad & Now.Year & Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000")
                            ' The suffix records which writer stored the file: _j goes with the
                            ' crypt writer, _n with the plain one.
                            If _e.crypt = True Then
                                dateiname += "_j.mail" 'Endung
                            Else
                                dateiname += "_n.mail" 'Endung
                            End If
                            RaiseEvent POPS(New args("Host HostTo--:" & loginHost & " " & loginHostTo & " " & loginHost.Trim.Length.ToString & " " & loginHostTo.Trim.Length.ToString))
                            Using file As New class_save_read
                                If _e.crypt = True Then
                                    file.schreibeIniK_Crypt(dateiname, inhaltMail)
                                Else
                                    file.schreibeIniK(dateiname, inhaltMail)
                                End If
                            End Using
                            ' Both flags are cleared so the next chunk is parsed as a command
                            ' again. inhaltMail itself is only emptied by the next DATA.
                            empfangeEmail = False
                            showMessage("250 Mail queued")
                            empfangeMail = False
                        End If

                    End If
                Else
                    ' Outside DATA mode the whole chunk, including its line ending, is treated as
                    ' one command.
                    RaiseEvent POPS(New args("C:" & cmd.ToString))
                    smtpCommand(cmd)
                End If
            Catch ex5 As Exception
                ' Any failure, including a socket error in Receive, ends the loop.
                cmd = "quit"
            End Try
        End While

        Try
            tcpC.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends CRLF, encodes the text with the system default encoding, sends it, and raises POPS
    ''' with an "S:" prefix.
    ''' </summary>
    Sub showMessage(ByVal Msg As String)

        Dim ct As Thread = Thread.CurrentThread
        Dim outBuffer As Byte()
        outBuffer = System.Text.Encoding.Default.GetBytes(Msg + vbCrLf)
        SyncLock ct
            tcpC.Send(outBuffer, 0, outBuffer.Length, SocketFlags.None)
            RaiseEvent POPS(New args("S:" + Msg))
        End SyncLock

    End Sub

    ''' <summary>
    ''' Cuts the last three characters and appends CRLF "." CRLF. For example, "abc" CR LF "X" (6
    ''' chars) becomes "abc" CR LF "." CR LF. Input shorter than three characters makes Substring
    ''' throw.
    ''' </summary>
    Sub showMessageMail(ByVal Msg As String)
        'fuer rete
        Dim ct As Thread = Thread.CurrentThread
        Msg = Msg.Substring(0, Msg.Length - 3)

        Msg += vbCrLf & "." & vbCrLf

        Dim outBuffer As Byte() 'Will contain your sent data message array of byte
        outBuffer = System.Text.Encoding.Default.GetBytes(Msg)

        SyncLock ct
            tcpC.Send(outBuffer, 0, outBuffer.Length, SocketFlags.None)
        End SyncLock

    End Sub

    ''' <summary>
    ''' The first word picks the branch. "MAIL FROM:&lt;a@b&gt;" gives c(0) = "mail". Every
    ''' exception is swallowed, so the client then gets no reply.
    ''' </summary>
    Private Sub smtpCommand(ByVal cmd As String)
        Try
            Dim right As String = Nothing
            If cmd = Nothing Then cmd = ""
            Dim c() As String = cmd.ToLower.Trim.Split(" ")
            right = c(0).ToLower.Trim
            If Not SLCommands.Contains(right) Then
                showMessage("250 no command.")
            ElseIf cmd.ToLower.IndexOf("ehlo") = 0 Then
                showMessage("250 EHLO.")

            ElseIf cmd.ToLower.IndexOf("mail") = 0 Then 'user name kommt aus USER xxxx

                Try
                    cmd = cmd.Trim

                    Dim neuStart As Integer = 0
                    Dim neuStopp As Integer = 0
                    If cmd.IndexOf(": <") > -1 Then
                        neuStart = cmd.IndexOf(":") + 3
                        neuStopp = 2
                    ElseIf cmd.IndexOf(":<") > -1 Or cmd.IndexOf(": ") > -1 Then
                        neuStart = cmd.IndexOf(":") + 2
                        neuStopp = 2
                    ElseIf cmd.IndexOf(":") > -1 Then
                        neuStart = cmd.IndexOf(":") + 1
                        neuStopp = 1
                    ElseIf cmd.IndexOf("<") > -1 Then
                        neuStart = cmd.IndexOf("<") + 1
                        neuStopp = 1
                    End If
                    ' With no "@", IndexOf returns -1 and Substring throws, which leads to the
                    ' "arguments1" reply below.
                    loginName = cmd.Substring(neuStart, cmd.IndexOf("@") - neuStart)
                    neuStart = cmd.IndexOf("@") + 1
                    neuStopp = 1
                    loginHost = cmd.Substring(neuStart, cmd.Length - neuStart - neuStopp).Replace(">", "")
                    ' The format is checked only after parsing, so "MAIL" lines in other shapes
                    ' that still parse are rejected here with 501.
                    If cmd.ToLower.Trim.IndexOf("mail from:") <> 0 Then
                        showMessage("501 Syntax error in parameters or arguments.")

                        mailfrom = Nothing
                    ElseIf arrayEmailGesperrt.Contains(loginName.Trim & "@" & loginHost.Trim) Then

                        showMessage("550 user " & loginName & "@" & loginHost & " is locked.")

                        mailfrom = Nothing
                    ElseIf arrayEmail.Contains(loginName.Trim & "@" & loginHost.Trim) = False Then
                        showMessage("550 empfaenger@beispiel.de... No such user.")
                        mailfrom = Nothing
                    Else
                        mailfrom = loginName.Trim & "@" & loginHost.Trim
                        showMessage("250 Sender OK - send RCPT.")

                    End If
                Catch ex As Exception
                    showMessage("501 Syntax error in parameters or arguments1.")
                End Try
            ElseIf cmd.ToLower.IndexOf("rcpt") = 0 Then 'user name kommt aus USER xxxx
                Try
                    Dim neuStart As Integer = 0
                    Dim neuStopp As Integer = 0
                    If cmd.IndexOf(": <") > -1 Then
                        neuStart = cmd.IndexOf(":") + 3
                        neuStopp = 2
                    ElseIf cmd.IndexOf(":<") > -1 Or cmd.IndexOf(": ") > -1 Then
                        neuStart = cmd.IndexOf(":") + 2
                        neuStopp = 1
                    ElseIf cmd.IndexOf(":") > -1 Then
                        neuStart = cmd.IndexOf(":") + 1
                        neuStopp = 0
                    End If
                    loginNameTo = cmd.Substring(neuStart, cmd.IndexOf("@") - neuStart)
                    neuStart = cmd.IndexOf("@") + 1
                    neuStopp = 1
                    loginHostTo = cmd.Substring(neuStart, cmd.Length - neuStart - neuStopp).Replace(">", "")
                    ' RCPT is refused until MAIL succeeded. The recipient is checked only against
                    ' the locked list, not against arrayEmail.
                    If mailfrom = Nothing Then
                        showMessage("501 please first 'MAIL FROM:<name@host.de>'.")
                        RaiseEvent POPS(New args("werte " & mailfrom & "--" & cmd.ToLower.Trim.IndexOf("rcpt to:").ToString))
                        rcptto = Nothing
                    ElseIf cmd.ToLower.Trim.IndexOf("rcpt to:") <> 0 Then
                        showMessage("501 Syntax error in parameters or arguments." & cmd.ToString)
                        rcptto = Nothing
                    ElseIf arrayEmailGesperrt.Contains(loginNameTo.Trim & "@" & loginHostTo.Trim) Then
                        showMessage("550 user " & loginNameTo.Trim & "@" & loginHostTo.Trim & " is locked.")
                        rcptto = Nothing
                    Else
                        rcptto = loginNameTo.Trim & "@" & loginHostTo.Trim
                        showMessage("250 Recipient OK - send RCPT or DATA.")
                        If checkGesendet Then

                            RaiseEvent anzStatistikSMTP(New class_statistikSMTP("start", mailfrom, rcptto))

                            checkGesendet = False
                        End If
                    End If
                Catch ex As Exception
                    showMessage("501 Syntax error in parameters or arguments1. name " & loginName & "---" & loginHost)

                End Try
            ElseIf cmd.ToLower.IndexOf("noop") = 0 Then
                showMessage("250 OK.")

            ElseIf right = "data" And (mailfrom = Nothing Or rcptto = Nothing) Then
                showMessage("503 please first 'MAIL FROM:<name@host.de>' and 'RCPT TO:<name@host.de>'.")
            Else
                ' The remaining known verbs get their canned reply. For DATA this also starts body
                ' collection with an empty buffer.
                showMessage(SLCommands(right))
                RaiseEvent POPS(New args("S:" & SLCommands(right)))
                If right = "data" Then
                    empfangeMail = True
                    inhaltMail = ""

                End If
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Reads one of two fixed files for the selector "1" or "2". Any other value returns an empty
    ''' string.
    ''' </summary>
    Private Function getMessage(ByVal cI As String)
        Dim ccI As String = ""
        Using fileGet As New class_save_read
            If cI = "1" Then ccI = fileGet.leseIniK("c:\Users\jdoe\Documents\t1.mail")
            If cI = "2" Then ccI = fileGet.leseIniK("c:\Users\jdoe\Documents\t2.mail")
        End Using
        Return ccI
    End Function

End Class
