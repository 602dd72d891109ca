''' <summary>
''' Carries what a receiving session needs. The first constructor fills in the listener, the
''' known-address list, the locked-address list, the mail folder and the encrypt flag. The second
''' constructor holds only an accepted socket. SMTPSession takes the socket from one instance and
''' everything else from the other, so each instance is only partly filled. Because the parameters
''' are Object, values are converted when they are assigned, and an argument of the wrong type fails
''' at construction.
''' </summary>
Public Class container_smtp_server_empfangen
    'Container ClassPOP-----

    Private _tcpL As System.Net.Sockets.TcpListener = Nothing
    Private _arrayEmail As SortedList
    Private _arrayEmailGesperrt As SortedList
    Private _email_pfad As String = ""
    Private _cSocket As System.Net.Sockets.Socket
    Private _crypt As Boolean

    ''' <summary>
    ''' Keys of both lists are compared as name@host strings by SMTPSession. email_pfad is the base
    ''' folder under which mail is stored.
    ''' </summary>
    Sub New(ByVal _tcpLI As Object, ByVal _arrayEmailI As Object, ByVal _arrayEmailGesperrtI As Object, ByVal _email_pfadI As Object, ByVal _cryptI As Object)
        _tcpL = _tcpLI
        _arrayEmail = _arrayEmailI
        _arrayEmailGesperrt = _arrayEmailGesperrtI
        _email_pfad = _email_pfadI
        _crypt = _cryptI
    End Sub

    ''' <summary>
    ''' Only cSocket is set here. The lists stay Nothing, and email_pfad keeps its empty default.
    ''' </summary>
    Sub New(ByVal _cSocketI As Object)
        _cSocket = _cSocketI
    End Sub

    Public Property tcpL() As System.Net.Sockets.TcpListener
        Get
            Return _tcpL
        End Get
        Set(ByVal value As System.Net.Sockets.TcpListener)
            _tcpL = value
        End Set
    End Property

    Public Property arrayEmail() As SortedList
        Get
            Return _arrayEmail
        End Get
        Set(ByVal value As SortedList)
            _arrayEmail = value
        End Set
    End Property

    Public Property arrayEmailGesperrt() As SortedList
        Get
            Return _arrayEmailGesperrt
        End Get
        Set(ByVal value As SortedList)
            _arrayEmailGesperrt = value
        End Set
    End Property

    Public Property email_pfad() As String
        Get
            Return _email_pfad
        End Get
        Set(ByVal value As String)
            _email_pfad = value
        End Set
    End Property

    Public Property cSocket() As System.Net.Sockets.Socket
        Get
            Return _cSocket
        End Get
        Set(ByVal value As System.Net.Sockets.Socket)
            _cSocket = value
        End Set
    End Property

    Public Property crypt() As Boolean
        Get
            Return _crypt
        End Get
        Set(ByVal value As Boolean)
            _crypt = value
        End Set
    End Property

End Class
