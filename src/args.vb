''' <summary>
''' Wraps one text line passed through the POPS event; the constructor stores its untyped argument
''' as the message.
''' </summary>
Public Class args
    Private _message As String = ""
    Public Sub New(ByVal messageI)
        Me._message = messageI
    End Sub

    Public Property message() As String
        Get
            Return Me._message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

End Class
