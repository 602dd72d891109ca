''' <summary>
''' Bundles a listener, a server name, two sorted lists, two paths and a crypt flag into one object,
''' so they can be handed on as a single argument. The constructor sets each value once, and each
''' property can read or replace it. The crypt flag is kept as text but is read and written as a
''' Boolean.
''' </summary>
public Class class_uebergabeArgs
    Private _tcpListener As System.Net.Sockets.TcpListener
    Private _serverName As String
    Private _arrayEmail As System.Collections.SortedList
    Private _arrayEmailGesperrt As System.Collections.SortedList
    Private _pfadEmail As String
    Private _pfadProtokoll As String
    Private _emailCrypt As String

    ''' <summary>
    ''' Every parameter is Object and is converted implicitly to its field's type, so an argument of
    ''' the wrong type raises an InvalidCastException here rather than later when it is used.
    ''' </summary>
    Public Sub New(ByVal tcpListenerI As Object, ByVal serverNameI As Object, ByVal arrayEmailI As Object, ByVal arrayEmailGesperrtI As Object, ByVal pfadEmailI As Object, ByVal pfadProtokollI As Object, ByVal _emailCryptI As Object)

        _tcpListener = tcpListenerI
        _serverName = serverNameI
        ' The sorted lists are stored by reference, so the caller who passed them in and every
        ' reader of these properties share the same list objects.
        _arrayEmail = arrayEmailI
        _arrayEmailGesperrt = arrayEmailGesperrtI
        _pfadEmail = pfadEmailI
        _pfadProtokoll = pfadProtokollI
        _emailCrypt = _emailCryptI


    End Sub
    '---------------------------------------------------
    'Datum: 04.02.2008
    'Funktion: Übergaben Klasse/Struktur
    '---------------------------------------------------

    Public Property tcpListener() As System.Net.Sockets.TcpListener
        Get
            Return _tcpListener
        End Get
        Set(ByVal value As System.Net.Sockets.TcpListener)
            _tcpListener = value
        End Set
    End Property
    Public Property serverName() As String
        Get
            Return _serverName
        End Get
        Set(ByVal value As String)
            _serverName = value
        End Set
    End Property
    Public Property arrayEmail() As System.Collections.SortedList
        Get
            Return _arrayEmail
        End Get
        Set(ByVal value As System.Collections.SortedList)
            _arrayEmail = value
        End Set
    End Property

    Public Property arrayEmailGesperrt() As System.Collections.SortedList
        Get
            Return _arrayEmailGesperrt
        End Get
        Set(ByVal value As System.Collections.SortedList)
            _arrayEmailGesperrt = value
        End Set
    End Property
    Public Property pfadEmail() As String
        Get
            Return _pfadEmail
        End Get
        Set(ByVal value As String)
            _pfadEmail = value
        End Set
    End Property
    Public Property pfadProtokoll() As String
        Get
            Return _pfadProtokoll
        End Get
        Set(ByVal value As String)
            _pfadProtokoll = value
        End Set
    End Property

    '--------------------------------------------------------------
    'PARAMETER = EMAIL_CRYPT
    '--------------------------------------------------------------
    Public Property emailCrypt() As Boolean
        Get
            ' The stored text is converted to Boolean on each read: "True" and "False" convert
            ' directly, numeric text converts by its value, and any other text throws an
            ' InvalidCastException.
            Return _emailCrypt
        End Get
        Set(ByVal value As Boolean)
            ' Stores the Boolean as its text form, "True" or "False", which the getter turns back
            ' into a Boolean.
            _emailCrypt = value
        End Set
    End Property

End Class
