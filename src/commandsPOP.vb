''' <summary>
''' POP3 command and reply strings. Those ending in a space take an appended argument, such as a
''' message number.
''' </summary>
Public Class CommandsPOP
    Public Const Delete As String = "DELE "
    Public Const GetMessage As String = "RETR "
    Public Const List As String = "LIST"
    Public Const Password As String = "PASS "
    Public Const Quit As String = "QUIT"
    Public Const ServerConfirm As String = "+OK"
    Public Const ServerNoMoreData As String = "." 'CRLF
    Public Const User As String = "USER "
End Class
