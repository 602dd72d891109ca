''' <summary>
''' Event argument types that each carry one text message, fixed at construction and exposed
''' read-only. The second class has exactly the same shape as the first.
''' </summary>
Public Class class_MeineArgs_base
    Inherits EventArgs
    Public ReadOnly Property meldung() As String
        Get
            Return Me._meldung
        End Get
    End Property
    Private _meldung As String
    Public Sub New(ByVal meldungI As String)
        Me._meldung = meldungI
    End Sub
End Class

Public Class class_MeineArgs_base2
    Inherits EventArgs
    Public ReadOnly Property meldung() As String
        Get
            Return Me._meldung
        End Get
    End Property
    Private _meldung As String
    Public Sub New(ByVal meldungI As String)
        Me._meldung = meldungI
    End Sub
End Class
