Imports System

''' <summary>
''' Holds one action with sender and recipient of an SMTP connection, the SMTP twin of
''' class_statistikPOP3.
''' </summary>
Public Class class_statistikSMTP
    Inherits EventArgs

    ''' <summary>
    ''' Stores the three strings as given; none is checked, so Nothing passes through to the
    ''' getters.
    ''' </summary>
    Sub New(ByVal aktionI As String, ByVal emailVonI As String, ByVal emailAnI As String)
        Me._aktion = aktionI
        Me._emailVon = emailVonI
        Me._emailAn = emailAnI
    End Sub

    ''' <summary>
    ''' Each backing field is read and written only through its matching property, with no checks.
    ''' </summary>
    Private _aktion As String
    Private _emailVon As String
    Private _emailAn As String

    Public Property aktion() As String
        Get
            Return Me._aktion
        End Get
        Set(ByVal msgAktion As String)
            Me._aktion = msgAktion
        End Set
    End Property
    Public Property emailVon() As String
        Get
            Return Me._emailVon
        End Get
        Set(ByVal msgEmailVon As String)
            Me._emailVon = msgEmailVon
        End Set
    End Property
    Public Property emailAn() As String
        Get
            Return Me._emailAn
        End Get
        Set(ByVal msgEmailAn As String)
            Me._emailAn = msgEmailAn
        End Set
    End Property
End Class
