''' <summary>
''' Carries what is needed to send one mail: server, port, login name, password, sender, recipient
''' and a path. Either all seven values come in through the constructor, or the empty default
''' constructor is used and the properties are filled one by one. The port is kept as text but is
''' read and written as an Integer.
''' </summary>
Public Class container_smtp
    ''' <summary>
    ''' Fields start as empty strings, so an object from the default constructor holds "" in each
    ''' field until it is set.
    ''' </summary>
    Dim _smtp_server As String = ""
    Dim _smtp_port As String = ""
    Dim _smtp_anmeldename As String = ""
    Dim _smtp_kennwort As String = ""
    Dim _email_von As String = ""
    Dim _email_an As String = ""
    Dim _email_pfad As String = ""
    '---Konstrucktor---
    Public Sub New(ByVal _smtp_serverI As Object, _
    ByVal _smtp_portI As Object, _
    ByVal _smtp_anmeldenameI As Object, _
    ByVal _smtp_kennwortI As Object, _
    ByVal _email_vonI As Object, _
    ByVal _email_anI As Object, _
    ByVal _email_pfadI As Object)
        _smtp_server = _smtp_serverI
        _smtp_port = _smtp_portI
        _smtp_anmeldename = _smtp_anmeldenameI
        _smtp_kennwort = _smtp_kennwortI
        _email_von = _email_vonI
        _email_an = _email_anI
        _email_pfad = _email_pfadI

    End Sub
    '-------------------------
    'default konstrucktor
    Public Sub New()
    End Sub

    Public Property smtp_server() As String
        Get
            Return _smtp_server

        End Get
        Set(ByVal value As String)
            _smtp_server = value

        End Set
    End Property

    Public Property smtp_port() As Integer
        Get
            ' Converts the stored text on each read, so "25" gives 25. The empty default or
            ' non-numeric text throws an InvalidCastException, so set the port before reading it.
            Return CType(_smtp_port, Integer)

        End Get
        Set(ByVal value As Integer)
            ' CStr keeps the number as plain digits, for example 587 becomes "587", so the getter
            ' can read it back.
            _smtp_port = CStr(value)

        End Set
    End Property
    Public Property smtp_anmeldename() As String
        Get
            Return _smtp_anmeldename

        End Get
        Set(ByVal value As String)
            _smtp_anmeldename = value

        End Set
    End Property
    Public Property smtp_kennwort() As String
        Get
            Return _smtp_kennwort

        End Get
        Set(ByVal value As String)
            _smtp_kennwort = value

        End Set
    End Property

    Public Property email_von() As String
        Get
            Return _email_von

        End Get
        Set(ByVal value As String)
            _email_von = value

        End Set
    End Property
    Public Property email_an() As String
        Get
            Return _email_an

        End Get
        Set(ByVal value As String)
            _email_an = value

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
End Class
