' STAND-IN for the vendor's licence server that class_checkip asks
' (http://www.mailserver-vendor.example/email_server/php/incom_user.php?mac=...). The real one cannot
' be had; this one answers every request with a refusal in the "ip|days" form class_checkip reads:
' the caller's IP and a negative number of days. It always refuses.
' Start: mono lizenzserver.exe [port]   (default 80; point the host name at this machine in /etc/hosts)
Imports System.Net
Imports System.Text

Module lizenzserver
    Sub Main(ByVal args() As String)
        Dim port As String = If(args.Length > 0, args(0), "80")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        Console.WriteLine("Lizenzserver-Stand-in auf Port " & port & ": lehnt jede Anfrage ab.")
        While True
            Dim kontext As HttpListenerContext = listener.GetContext()
            Dim antwort As Byte() = Encoding.ASCII.GetBytes(kontext.Request.RemoteEndPoint.Address.ToString & "|-1")
            kontext.Response.OutputStream.Write(antwort, 0, antwort.Length)
            kontext.Response.Close()
        End While
    End Sub
End Module
