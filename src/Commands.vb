''' <summary>
''' Groups POP3 command keywords as string constants; those taking an argument end with a space.
''' Also holds the server's +OK and end-of-data markers.
''' </summary>
Public Class Commands
    Public Const CAPA As String = "CAPA "
    Public Const Delete As String = "DELE "
    Public Const GetMessage As String = "RETR "
    Public Const List As String = "LIST"
    Public Const Password As String = "PASS "
    Public Const Quit As String = "QUIT"
    Public Const ServerConfirm As String = "+OK"
    Public Const ServerNoMoreData As String = "."
    Public Const User As String = "USER "
End Class
