''' <summary>
''' Holds one attachment as four string properties: name, art, inhalt and mime. The one-argument
''' constructor sets only inhalt and leaves the other three Nothing; the four-argument one sets all
''' of them. The parameters are untyped Object values and are converted to String when they are
''' assigned through the properties.
''' </summary>
Public Class anhang
    Public Sub New(ByVal inhaltI)
        inhalt = inhaltI
    End Sub
    Public Sub New(ByVal nameI, ByVal artI, ByVal inhaltI, ByVal mimeI)
        name = nameI
        art = artI
        inhalt = inhaltI
        mime = mimeI
    End Sub

    Private _name As String
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Private _art As String
    Public Property art() As String
        Get
            Return _art
        End Get
        Set(ByVal Value As String)
            _art = Value
        End Set
    End Property

    Private _inhalt As String
    Public Property inhalt() As String
        Get
            Return _inhalt
        End Get
        Set(ByVal Value As String)
            _inhalt = Value
        End Set
    End Property

    Private _mime As String
    Public Property mime() As String
        Get
            Return _mime
        End Get
        Set(ByVal Value As String)
            _mime = Value
        End Set
    End Property

End Class
