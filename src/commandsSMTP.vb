''' <summary>
''' Same POP3 command and reply strings as CommandsPOP, value for value, under a separate class
''' name.
''' </summary>
Public Class CommandsSMTP
    Public Const Delete As String = "DELE "
    Public Const GetMessage As String = "RETR "
    Public Const List As String = "LIST"
    Public Const Password As String = "PASS "
    Public Const Quit As String = "QUIT"
    Public Const ServerConfirm As String = "+OK"
    Public Const ServerNoMoreData As String = "." 'CRLF
    Public Const User As String = "USER "
End Class
