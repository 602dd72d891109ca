Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading.Tasks

''' <summary>
''' Each test runs in a folder of its own, with the main window made through the program's
''' startup path. Message boxes are answered (Yes/OK) and their texts kept in meldungen.
''' </summary>
Public MustInherit Class Grundlage
    Protected ordner As String
    Protected fenster As emailControll
    Protected smtpPort As Integer
    Protected popPort As Integer
    Protected meldungen As New List(Of String)
    Protected antwort As DialogResult = DialogResult.Yes
    Private WithEvents uhr As Timer

    <SetUp> Public Sub Vorbereiten()
        ordner = Path.Combine(Path.GetTempPath(), "ixriro_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(ordner)
        Environment.CurrentDirectory = ordner
        smtpPort = freierPort()
        popPort = freierPort()
        meldungen.Clear()
        antwort = DialogResult.Yes
        uhr = New Timer With {.Interval = 50}
        uhr.Start()
    End Sub

    <TearDown> Public Sub Aufraeumen()
        If fenster IsNot Nothing Then
            If fenster.actionSMTP Then klick(fenster.PictureBox11)
            If fenster.actionPOP Then klick(fenster.PictureBox12)
        End If
        schliesse()
        uhr.Dispose()
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            Directory.Delete(ordner, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The basic settings as Button6 saves them: mail and log folder in the test folder,
    ''' ServerIP 127.0.0.1, the test's ports.
    ''' </summary>
    Protected Sub grundeinstellung(Optional ByVal admin As String = "", Optional ByVal sprache As String = "german", Optional ByVal crypt As Boolean = False, Optional ByVal versteckt As Boolean = False)
        File.WriteAllText("ixriro_email_ground.ini", String.Join("|", New String() {admin, ordner & "\mail", ordner & "\log", "127.0.0.1", _
            smtpPort.ToString, popPort.ToString, crypt.ToString, (Not crypt).ToString, (Not versteckt).ToString, versteckt.ToString, "False", "False", sprache}))
    End Sub

    ''' <summary>
    ''' Starts the program as My.Application does: OnCreateMainForm, then the main form is shown.
    ''' </summary>
    Protected Sub starte()
        Dim app As New Global.WindowsApplication1.My.MyApplication
        GetType(Global.WindowsApplication1.My.MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        fenster = Global.WindowsApplication1.My.MyProject.Forms.emailControll
        fenster.Show()
        pumpe(Function() True)
    End Sub

    ''' <summary>
    ''' Closes every window, as a restart would.
    ''' </summary>
    Protected Sub schliesse()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            Try
                f.Dispose()
            Catch ex As Exception
                Console.WriteLine("DISPOSE " & f.Name & " " & ex.ToString)
            End Try
        Next
        Global.WindowsApplication1.My.MyProject.Forms.emailControll = Nothing
        fenster = Nothing
    End Sub

    Protected Sub starteNeu()
        schliesse()
        starte()
    End Sub

    ''' <summary>
    ''' Lets the window's thread work until the condition holds.
    ''' </summary>
    Protected Sub pumpe(ByVal bedingung As Func(Of Boolean), Optional ByVal sekunden As Integer = 20)
        Dim ende As Date = Now.AddSeconds(sekunden)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            If bedingung() Then Exit Do
        Loop Until Now > ende
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs a client on a thread of its own while the window's thread keeps working.
    ''' </summary>
    Protected Function imHintergrund(Of T)(ByVal arbeit As Func(Of T)) As T
        Dim aufgabe As Task(Of T) = Task.Run(arbeit)
        pumpe(Function() aufgabe.IsCompleted, 60)
        Return aufgabe.Result
    End Function

    Protected Sub klick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
        pumpe(Function() True)
    End Sub

    ''' <summary>
    ''' Types a value into a cell of the address book and leaves it.
    ''' </summary>
    Protected Sub tippe(ByVal spalte As Integer, ByVal zeile As Integer, ByVal wert As String)
        fenster.DGV(spalte, zeile).Value = wert
        Dim ev As New DataGridViewCellEventArgs(spalte, zeile)
        GetType(DataGridView).GetMethod("OnCellEndEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fenster.DGV, New Object() {ev})
    End Sub

    Protected Sub zelleKlick(ByVal dgv As DataGridView, ByVal spalte As Integer, ByVal zeile As Integer)
        Dim ev As New DataGridViewCellEventArgs(spalte, zeile)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, New Object() {ev})
    End Sub

    ''' <summary>
    ''' Starts the program with the server name resolved, and adds one address per alias, each
    ''' with the password "geheim".
    ''' </summary>
    Protected Sub starteMitAdressen(ByVal ParamArray aliase() As String)
        starte()
        pumpe(Function() fenster.TextBox6.Text <> "")
        For Each a As String In aliase
            fenster.ts_neu.PerformClick()
            tippe(4, fenster.DGV.RowCount - 1, a)
            tippe(6, fenster.DGV.RowCount - 1, "geheim")
        Next
    End Sub

    Protected Function domain() As String
        Return fenster.TextBox6.Text
    End Function

    Protected Function mailOrdner(ByVal name As String) As String
        Return Path.Combine(ordner, "mail", name)
    End Function

    Private Sub uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles uhr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                meldungen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = antwort
            End If
        Next
    End Sub

    Protected Shared Function freierPort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Protected Shared Function portFrei(ByVal port As Integer) As Boolean
        Try
            Dim l As New TcpListener(IPAddress.Any, port)
            l.Start()
            l.Stop()
            Return True
        Catch ex As SocketException
            Return False
        End Try
    End Function
End Class

''' <summary>
''' A line client for the servers' own protocols.
''' </summary>
Public Class Zeilenclient
    Implements IDisposable
    Private client As New TcpClient
    Private leser As StreamReader
    Public Gruss As String

    Sub New(ByVal port As Integer)
        client.Connect("127.0.0.1", port)
        client.ReceiveTimeout = 10000
        leser = New StreamReader(client.GetStream(), Text.Encoding.GetEncoding("ISO-8859-1"))
        Gruss = leser.ReadLine()
    End Sub

    Public Function sende(ByVal zeile As String) As String
        schreibe(zeile & vbCrLf)
        Return leser.ReadLine()
    End Function

    Public Sub schreibe(ByVal inhalt As String)
        Dim daten As Byte() = Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(inhalt)
        client.GetStream().Write(daten, 0, daten.Length)
    End Sub

    ''' <summary>
    ''' The lines of a multi-line answer up to the closing ".".
    ''' </summary>
    Public Function bisPunkt() As List(Of String)
        Dim zeilen As New List(Of String)
        Dim zeile As String = leser.ReadLine()
        While zeile <> "."
            zeilen.Add(zeile)
            zeile = leser.ReadLine()
        End While
        Return zeilen
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        client.Close()
    End Sub
End Class
