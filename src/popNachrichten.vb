Imports System.Net.Sockets
Imports System.Text

Public Class popNachrichten

    ''' <summary>
    ''' Each message starts with a prefix: "C:" for a command sent or a session state, "S:" for the
    ''' first line of a server answer, and "p:" for the path of a message file about to be written.
    ''' </summary>
    Event POPS(ByVal e As args)
    Private Client As New TcpClient
    Private POP3Stream As NetworkStream
    Private POP3Reader As IO.StreamReader
    Private Connected As Boolean = False
    Private emailServer As String = ""
    Private emailPort As Integer = 110
    Private emailUser As String = ""
    Private emailKennwort As String = ""
    Private messageID As Integer = 0
    Private messageLeng As Integer = 0
    Private pfad As String = ""

    ''' <summary>
    ''' Chooses between schreibeIniK_Crypt with a "_j.mail" name and schreibeIniK with a "_n.mail"
    ''' name when a message is saved.
    ''' </summary>
    Private crypt As Boolean

    Private com As String = ""
    ''' <summary>
    ''' Set by Send before every write and read by GetResponse to decide how many lines to collect,
    ''' and by start to decide what the last answer belongs to.
    ''' </summary>
    Private lastKommand As String = ""
    ''' <summary>
    ''' An empty string means no answer is pending, so the polling loop in start reads from the
    ''' server again.
    ''' </summary>
    Private response As String = ""


    Delegate Sub SetTextCallback_POPS(ByVal [text_base] As String)

    ''' <summary>
    ''' The parameters are Object and are converted on assignment, so a port text that is not a
    ''' number makes the constructor throw.
    ''' </summary>
    Public Sub New(ByVal emailServerI As Object, ByVal emailPortI As Object, ByVal emailUserI As Object, ByVal emailKennwortI As Object, ByVal pfadI As Object, ByVal cryptI As Object)

        emailServer = emailServerI
        emailPort = emailPortI
        emailUser = emailUserI
        emailKennwort = emailKennwortI
        pfad = pfadI
        crypt = cryptI
    End Sub
    ''' <summary>
    ''' Seconds elapsed between two second-of-minute readings, wrapping at 60: a = 58 and b = 1 give
    ''' 60 - 58 + 1 = 3, and equal readings give 0.
    ''' </summary>
    Private Function berechneDiff(ByVal a As Integer, ByVal b As Integer) As Integer
        Dim diff As Integer = 0
        If a > b Then
            diff = 60 - a + b
        Else
            diff = b - a
        End If
        Return diff
    End Function

    Private listeNachrichten As New SortedList
    Private countRetr As Integer = 0
    Private nachrichten_anzahl As Integer
    Public Sub start()

        Try
            Dim akt As Integer = 0

            ' Connect runs to completion here. If it failed, Connected stays False and the loop
            ' below spins until three clock seconds have passed.
            Connect()
            Dim n As Integer = Now.Second
            Dim akt_1 As Integer
            akt_1 = n


            Do Until Connected = True Or akt >= 3
                akt_1 = Now.Second
                akt = berechneDiff(n, akt_1)

            Loop

            If akt >= 3 Then
                MsgBox("Es konnte keine Verbindung zum Server '" + emailServer + "' mit dem Port '" + CStr(emailPort) + "' hergestellt werden. Prüfen Sie bitte die Einstellungen.")
                Exit Sub

            End If



            ' Right after Connect, the answer to PASS has not been read yet, so the first pass
            ' reads it here.
            Do Until com = "quit"
                Do Until Not response = ""
                    response = GetResponse()


                Loop
                RaiseEvent POPS(New args("C:" + response + " LK " + If(lastKommand.StartsWith("PASS "), "PASS ****", lastKommand)))

                System.Threading.Thread.Sleep(1000)

                ' An error answer, such as a refused password, ends the session.
                If response.IndexOf("+OK") = -1 Then
                    Send("QUIT")
                    com = "quit"
                End If

                If response.IndexOf("+OK") > -1 And lastKommand.IndexOf("PASS") > -1 Then
                    Send("LIST")
                    System.Threading.Thread.Sleep(1000)
                    response = GetResponse()
                    Dim zeilen As String() = response.Split(Chr(13))
                    ' The split pieces are the status line, one line per message, the "." line and
                    ' the empty tail after the last CRLF, so 3 is subtracted: two messages give 5
                    ' pieces and a count of 2.
                    nachrichten_anzahl = zeilen.Length - 3
                    If nachrichten_anzahl <= 0 Then

                        Send("QUIT")
                        System.Threading.Thread.Sleep(1000)
                        response = GetResponse()
                        If response.IndexOf("+OK") > -1 Then
                            com = "quit"
                        End If
                        response = ""
                        lastKommand = ""
                    Else
                        ' The full message is now in response, so the save block below handles it
                        ' in this same pass.
                        Send("RETR 1")
                        countRetr = 1
                        System.Threading.Thread.Sleep(1000)
                        response = GetResponse()
                    End If
                End If

                If response.IndexOf("+OK") > -1 And (lastKommand.IndexOf("RETR") > -1 Or lastKommand.IndexOf("DELE")) Then

                    Using wr As New class_save_read

                        If crypt = True Then

                            Dim pfad1 As String = pfad + "\" + createTeilPfad() + "_j.mail"
                            RaiseEvent POPS(New args("p:" + pfad1))
                            ' Cutting after the first CR and its LF drops the "+OK" status line,
                            ' so the file holds the message text ending with the "." line.
                            wr.schreibeIniK_Crypt(pfad1, response.Substring(response.IndexOf(Chr(13)) + 2))
                        Else
                            Dim pfad1 As String = pfad + "\" + createTeilPfad() + "_n.mail"
                            RaiseEvent POPS(New args("p:" + pfad1))
                            wr.schreibeIniK(pfad1, response.Substring(response.IndexOf(Chr(13)) + 2))
                        End If
                    End Using
                    response = ""

                    ' With 2 messages the order is RETR 1, save, DELE 1, RETR 2, and on the next
                    ' pass save, DELE 2, after which countRetr is 3 and QUIT is sent. The answer
                    ' to QUIT is not read.
                    Send("DELE " + countRetr.ToString)
                    System.Threading.Thread.Sleep(1000)
                    response = GetResponse()
                    countRetr += 1
                    If countRetr > nachrichten_anzahl Then
                        Send("QUIT")
                        com = "quit"
                    Else
                        Send("RETR " + countRetr.ToString)
                        System.Threading.Thread.Sleep(1000)
                        response = GetResponse()
                    End If

                End If

            Loop
            Disconnect()

            RaiseEvent POPS(New args("C:+OK Close"))
        Catch ex As Exception
            Disconnect()
        End Try

    End Sub

    Sub addStatistik(ByVal e As class_statistikPOP3)


    End Sub
    ''' <summary>
    ''' Builds the year followed by two-digit month, day, hour, minute and second and three-digit
    ''' milliseconds, so the names sort by time. Two calls in the same millisecond return the same
    ''' name.
    ''' </summary>
    Private Function createTeilPfad() As String
        Dim pfad1 As String
        pfad1 = Now.Year.ToString()

        pfad1 += Now.Month.ToString("00")

        pfad1 += Now.Day.ToString("00")

        pfad1 += Now.Hour.ToString("00")

        pfad1 += Now.Minute.ToString("00")

        pfad1 += Now.Second.ToString("00")

        pfad1 += Now.Millisecond.ToString("000")
        Return pfad1
    End Function
    ''' <summary>
    ''' Reads the greeting and the USER answer, but sends PASS without reading its answer, which is
    ''' left for start. A non-"+OK" answer throws from CheckResponse and makes the method return
    ''' False.
    ''' </summary>
    Function Connect() As Boolean

        Try
            Client.Connect(emailServer, emailPort)
            POP3Stream = Client.GetStream
            POP3Reader = New IO.StreamReader(POP3Stream)
            CheckResponse(GetResponse())
            Send("USER " + emailUser)
            CheckResponse(GetResponse())
            Send("PASS " + emailKennwort)
            Connected = True
        Catch ex As Exception
            Client.Close()
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Closes only while Connected, so a second call does nothing.
    ''' </summary>
    Sub Disconnect()

        If Connected Then
            Connected = False
            Client.Close()
        End If

    End Sub

    Sub Send(ByVal Command As String)

        lastKommand = Command

        ' The password never reaches the event, and start masks it the same way.
        If Command.StartsWith("PASS ") Then
            RaiseEvent POPS(New args("C:PASS ****"))
        Else
            RaiseEvent POPS(New args("C:" + Command))
        End If

        ' Encoding.ASCII turns any character outside ASCII into "?".
        Dim Data As Byte() = System.Text.Encoding.ASCII.GetBytes(Command + vbNewLine)

        POP3Stream.Write(Data, 0, Data.Length)

    End Sub

    Function GetResponse() As String

        ' One reader for the whole session keeps what it has read ahead.
        Dim reader As IO.StreamReader = POP3Reader
        Dim response As New StringBuilder

        Try
            ' One line, and for LIST and RETR every line up to the closing ".", however many reads
            ' the answer takes.
            Dim zeile As String = reader.ReadLine()
            ' Only a "+OK" answer to LIST or RETR spans several lines. Lines starting with ".."
            ' are kept as received.
            Dim mehrzeilig As Boolean = zeile IsNot Nothing AndAlso zeile.StartsWith("+OK") AndAlso (lastKommand.StartsWith("LIST") Or lastKommand.StartsWith("RETR"))
            response.Append(zeile + vbCrLf)
            ' ReadLine returns Nothing when the stream ends, which also stops the loop.
            Do While mehrzeilig AndAlso zeile IsNot Nothing AndAlso zeile <> "."

                zeile = reader.ReadLine()
                response.Append(zeile + vbCrLf)
            Loop
            ' Only the first line goes to the event, even for a whole message.
            If response.ToString.IndexOf(CChar(vbCr)) > -1 Then
                RaiseEvent POPS(New args("S:" + response.ToString.Substring(0, response.ToString.IndexOf(CChar(vbCr)))))
            Else
                RaiseEvent POPS(New args("S:" + response.ToString))
            End If
        Catch

        End Try

        Return response.ToString

    End Function

    Sub CheckResponse(ByVal Response As String)

        ' A compare by case on the first three characters only. An answer shorter than three
        ' characters makes Substring throw, which Connect treats as a failure.
        If String.Compare(Response.Substring(0, 3), "+OK", False, System.Globalization.CultureInfo.CurrentCulture) <> 0 Then
            Client.Close()
            Connected = False
            Throw New ApplicationException("Response " + Response + " not expected.")
        End If

    End Sub
End Class
