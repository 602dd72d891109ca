Imports System.Threading
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Serves one POP3 client over an already accepted socket. startSession greets the client, then
''' hands each received chunk to popCommand, which answers by command keyword; traffic is reported
''' through the POPS event.
''' </summary>
Public Class POPSession
    ''' <summary>
    ''' Raised with the client chunk prefixed "C:", with each line sent by showMessage prefixed by
    ''' address and "S:", and with some command outcomes; handlers run on the session thread.
    ''' </summary>
    Public Event POPS(ByVal e As args)
    ''' <summary>
    ''' Raised only when USER carries a name, with "start", the client address and that name.
    ''' </summary>
    Public Event anzCounter(ByVal e As class_statistikPOP3)

    Private tcpC As Socket
    Private cAdress As String
    Private cPort As String
    ''' <summary>
    ''' APOP challenge built once in startSession; the apop branch checks the digest against this
    ''' same string, so startSession must run before any APOP.
    ''' </summary>
    Private zeitStempel As String
    ''' <summary>
    ''' Keys are the lowercase command words accepted; any other word gets -Err, and words handled
    ''' by no branch get the stored text as their reply.
    ''' </summary>
    Private SLCommands As New SortedList
    Private user As New SortedList
    ''' <summary>
    ''' Maildrop keyed by message number, filled only after a successful PASS or APOP; entries are
    ''' late-bound objects read through b (bytes), name and fullName. Before login it is empty, so
    ''' STAT answers "+OK 0 0".
    ''' </summary>
    Private arrayL As New SortedList

    ''' <summary>
    ''' Set by USER or APOP and required by PASS.
    ''' </summary>
    Private loginName As String = ""
    ''' <summary>
    ''' Root folder; each user's files live in pfadMail\loginName, including password.txt.
    ''' </summary>
    Private pfadMail As String = ""
    Public Delegate Sub SetTextCallback_POPS(ByVal [text_base] As String)

    ''' <summary>
    ''' Only stores the connection data and fills the keyword table; the socket is first used in
    ''' startSession.
    ''' </summary>
    Public Sub New(ByVal tcpCI, ByVal cAdressI, ByVal cPortI, ByVal pfadMailI)
        tcpC = tcpCI
        cAdress = cAdressI
        cPort = cPortI
        pfadMail = pfadMailI

        ' The capa, list and uidl texts carry their own CRLF lines and closing dot; showMessage
        ' still appends one more CRLF.
        SLCommands.Add("capa", "+OK" & vbCrLf & "USER" & vbCrLf & "." & vbCrLf)
        SLCommands.Add("user", "+OK")
        SLCommands.Add("apop", "+OK")
        SLCommands.Add("pass", "+OK")
        SLCommands.Add("auth", "USER")
        SLCommands.Add("quit", "+OK bye")
        ' The stat, list and uidl branches run without an argument test, so their texts here only
        ' make the keys known; retr, user, apop, pass and dele fall back to their text when sent
        ' without an argument, e.g. a bare RETR gets an empty line.
        SLCommands.Add("stat", "+OK 2 700")
        SLCommands.Add("retr", "")
        SLCommands.Add("dele", "+OK")
        SLCommands.Add("list", "+OK 2 messages:" & vbCrLf & "1 300" & vbCrLf & "2 400" & vbCrLf & "." & vbCrLf)
        SLCommands.Add("uidl", "+OK" & vbCrLf & "1 c:\1.mail" & vbCrLf & "2 c:\2.mail" & vbCrLf & "." & vbCrLf)

    End Sub
    ''' <summary>
    ''' Runs the whole session on the calling thread. The loop stops on a chunk starting with quit,
    ''' a zero-length read or any exception, and then the socket is closed.
    ''' </summary>
    Public Sub startSession()
        Dim Len As Integer
        ' Each Receive result of up to 256 bytes is handled as exactly one command.
        Dim BytesRx As Byte() = New [Byte](255) {}
        Dim msg As String
        Dim dataReceived As String
        msg = Nothing
        dataReceived = Nothing

        ' Time of day with colons removed, e.g. 14:05:09.1234567 gives <140509.1234567@address>.
        zeitStempel = "<" & Now.TimeOfDay.ToString.Replace(":", "") & "@" & cAdress & ">"
        msg = "+OK " & zeitStempel & ", POP3 server ready."
        Me.showMessage(msg)

        dataReceived = ""
        While (dataReceived.ToLower.StartsWith("quit") = False)
            Try
                Len = tcpC.Receive(BytesRx, SocketFlags.None)
                ' A zero-length read means the peer closed the connection.
                If Len = 0 Then
                    dataReceived = "quit"
                    Continue While
                End If
                ' ASCII decoding turns bytes above 127 into "?".
                dataReceived = System.Text.Encoding.ASCII.GetString(BytesRx, 0, Len)
                RaiseEvent POPS(New args("C:" & dataReceived.ToString))
                popCommand(dataReceived)
            Catch ex As Exception
                dataReceived = "quit"
            End Try
        End While
        Try
            tcpC.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sends Msg plus CRLF encoded with Encoding.Default, then reports it through POPS.
    ''' </summary>
    Public Sub showMessage(ByVal Msg As String)
        Dim oThread As Thread = Thread.CurrentThread
        Dim nt1 As Byte() = Encoding.Default.GetBytes(Msg & vbCrLf)
        SyncLock oThread
            tcpC.Send(nt1, 0, nt1.Length, SocketFlags.None)
            RaiseEvent POPS(New args(cAdress & "S:" & Msg))
        End SyncLock
    End Sub
    ''' <summary>
    ''' Drops the last three characters of Msg and appends CRLF, dot, CRLF, e.g. "abc" &amp; CRLF
    ''' &amp; "X" becomes "abc" &amp; CRLF &amp; "." &amp; CRLF. Unlike showMessage it raises no
    ''' event.
    ''' </summary>
    Public Sub showMessageMail(ByVal Msg As String)
        Dim oThread As Thread = Thread.CurrentThread
        Msg = Msg.Substring(0, Msg.Length - 3)
        Msg = Msg & vbCrLf & "." & vbCrLf
        Dim nt1 As Byte() = Encoding.Default.GetBytes(Msg)
        SyncLock oThread
            tcpC.Send(nt1, 0, nt1.Length, SocketFlags.None)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Errors such as a nonnumeric number in CInt or an unknown message number are caught below and
    ''' answered as -Err with the exception text.
    ''' </summary>
    Private Sub popCommand(ByVal cmd As String)
        Try
            Dim cmds As String()

            Dim cmdID As String = Nothing

            If cmd = Nothing Then cmd = ""
            ' Splits on single spaces, so two spaces in "USER  bob" leave cmds(1) empty.
            cmds = cmd.Trim.Split(" ")
            cmdID = cmds(0).ToLower.Trim
            If Me.SLCommands.Contains(cmdID) = False Then
                Me.showMessage("-Err unknown command.")
                RaiseEvent POPS(New args(cAdress & ":Cd err " & cmdID))
            Else
                If cmdID = "stat" Then
                    Dim b As Integer = 0
                    For Each i As Integer In arrayL.Keys
                        b = b + arrayL.Item(i).b
                    Next
                    Me.showMessage("+OK " & arrayL.Count & " " & b)
                    RaiseEvent POPS(New args("+OK " & arrayL.Count & " " & b))
                ElseIf cmdID = "uidl" Then
                    Dim h2 As String = ""
                    For Each i As Integer In arrayL.Keys
                        h2 &= i & " " & arrayL.Item(i).name & vbCrLf
                    Next
                    h2 = h2 & "."
                    Me.showMessage("+OK" & vbCrLf & h2)

                ElseIf cmdID = "retr" And cmds.Length > 1 Then
                    ' The file name picks the reader: "_n.mail" uses leseIniK and "_j.mail" uses
                    ' leseIniK_Crypt; any other name sends an empty body.
                    Dim h1 As String = arrayL.Item(CInt(cmds(1))).fullName
                    Dim rw As String = ""
                    Using sr As New class_save_read
                        If h1.IndexOf("_n.mail") > -1 Then rw = sr.leseIniK(h1)
                        If h1.IndexOf("_j.mail") > -1 Then rw = sr.leseIniK_Crypt(h1)
                    End Using
                    ' The byte count comes from the stored b, not from the text read.
                    Me.showMessageMail("+OK " & arrayL.Item(CInt(cmds(1))).b & " byte " & vbCrLf & rw)
                    RaiseEvent POPS(New args("S:message " & cmds(1) & " gesendet."))
                ElseIf cmdID = "user" And cmds.Length > 1 Then
                    ' USER only records the name and always answers +OK.
                    loginName = cmds(1)
                    RaiseEvent anzCounter(New class_statistikPOP3("start", cAdress, loginName))
                    Me.showMessage("+OK")
                ElseIf cmdID = "apop" And cmds.Length > 1 Then
                    Dim rw As String
                    loginName = cmds(1)
                    ' The name becomes a folder under pfadMail, so it is checked first.
                    If istGueltigerLoginName(loginName) = False Then
                        Me.showMessage("-Err no password ok.")
                        Exit Sub
                    End If
                    rw = pfadMail & "\" & loginName & "\password.txt"
                    Using sr As New class_save_read
                        ' cmds(2) is the digest; without it the index fails and the catch answers
                        ' -Err.
                        If sr.checkPerAPOP(zeitStempel, rw, cmds(2)) = False Then
                            Me.showMessage("-Err no password ok.")
                            Exit Sub
                        End If
                    End Using
                    ' Replaces any earlier maildrop with the user's current messages.
                    Using gM As New class_getMailInfo(loginName, pfadMail)
                        arrayL = gM.getMail
                    End Using
                    Dim b As Integer = 0
                    For Each i As Integer In arrayL.Keys
                        b = b + arrayL.Item(i).b
                    Next
                    Me.showMessage("+OK " & loginName & "'s maildrop has " & arrayL.Count & " messages (" & b & " byte).")

                ElseIf cmdID = "pass" And cmds.Length > 1 Then
                    ' loginName starts as "", which VB treats as equal to Nothing, so PASS without
                    ' an earlier USER or APOP lands here.
                    If loginName = Nothing Then
                        Me.showMessage("-Err Please tell me who you are first.")
                        Exit Sub
                    End If
                    If istGueltigerLoginName(loginName) = False Then
                        Me.showMessage("-Err no password ok.")
                        Exit Sub
                    End If
                    Dim rw As String
                    rw = pfadMail & "\" & loginName & "\password.txt"
                    ' Trimming removes the CRLF first, and Substring(5) skips the four-letter
                    ' keyword and one space: "PASS my pw" yields "my pw".
                    Using sr As New class_save_read
                        ' The password is the rest of the line, spaces included.
                        If sr.checkPerPASS(rw, cmd.Trim.Substring(5)) = False Then
                            Me.showMessage("-Err no password ok.")
                            Exit Sub
                        End If
                    End Using
                    Using gM As New class_getMailInfo(loginName, pfadMail)
                        arrayL = gM.getMail
                    End Using
                    Dim b As Integer = 0
                    For Each i As Integer In arrayL.Keys
                        b = b + arrayL.Item(i).b
                    Next
                    rw = "+OK Wecome! " & arrayL.Count & " messages (" & b & " byte)"
                    Me.showMessage(rw)
                ElseIf cmdID = "list" Then
                    Dim b As Integer = 0
                    Dim h2 As String = ""
                    For Each i As Integer In arrayL.Keys
                        b = b + arrayL.Item(i).b
                        h2 &= i & " " & arrayL.Item(i).b & " byte " & vbCrLf
                    Next
                    h2 = h2 & "."
                    Me.showMessage("+OK " & arrayL.Count & " messages (" & b.ToString & " byte)" & vbCrLf & h2)
                ElseIf cmdID = "dele" And cmds.Length > 1 Then

                    ' The file is deleted at once, not at QUIT. The entry leaves arrayL, and the
                    ' remaining messages keep their numbers.
                    Dim fil As New IO.FileInfo(arrayL.Item(CInt(cmds(1))).FullName)
                    If fil.Exists = True Then fil.Delete()
                    arrayL.Remove(CInt(cmds(1)))
                    Me.showMessage("+OK message " & cmds(1) & " deleted.")
                Else
                    ' Stored reply for keywords without their own branch or sent without the
                    ' needed argument.
                    Me.showMessage(SLCommands.Item(cmdID))
                    RaiseEvent POPS(New args("S:" & SLCommands.Item(cmdID)))
                End If
            End If
        Catch ex As Exception
            Me.showMessage("-Err " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rejects empty, "." and ".." and any character invalid in a file name, including path
    ''' separators, so the name stays one folder under pfadMail.
    ''' </summary>
    Private Function istGueltigerLoginName(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        If name = "." OrElse name = ".." Then Return False
        If name.IndexOfAny(IO.Path.GetInvalidFileNameChars()) > -1 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Returns one of two fixed files for "1" or "2", otherwise an empty string.
    ''' </summary>
    Private Function getMessage(ByVal cI As String)
        Dim rue As String = ""
        Using ci_i As New class_save_read
            If cI = "1" Then rue = ci_i.leseIniK("c:\Users\demo\Documents\t1.mail")
            If cI = "2" Then rue = ci_i.leseIniK("c:\Users\demo\Documents\t2.mail")
        End Using
        Return rue

    End Function
End Class
