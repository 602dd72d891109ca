' Event-argument record that carries an action, an IP address and an email address as strings. The
' constructor sets all three, and each can be read or replaced through its matching property.
Imports System

Public Class class_statistikPOP3
    Inherits EventArgs

    ''' <summary>
    ''' Stores the three values as given, without any checks, so empty or Nothing strings pass
    ''' through unchanged.
    ''' </summary>
    Sub New(ByVal aktionI As String, ByVal ipI As String, ByVal emailI As String)
        Me._aktion = aktionI
        Me._ip = ipI
        Me._email = emailI

    End Sub

    Private _aktion As String
    Private _ip As String
    Private _email As String

    Public Property ip() As String
        Get
            Return Me._ip
        End Get
        Set(ByVal msgIP As String)
            Me._ip = msgIP
        End Set
    End Property
    Public Property aktion() As String
        Get
            Return Me._aktion
        End Get
        Set(ByVal msgAktion As String)
            Me._aktion = msgAktion
        End Set
    End Property
    Public Property email() As String
        Get
            Return Me._email
        End Get
        Set(ByVal msgEmail As String)
            Me._email = msgEmail
        End Set
    End Property
End Class
