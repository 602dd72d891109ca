''' <summary>
''' Event data holding one message string, set at construction and read back through the read-only
''' meldung.
''' </summary>
Public Class class_MeineArgs_base_popup
    Inherits EventArgs
    Private _meldung As String
    Public Sub New(ByVal meldungI As String)
        _meldung = meldungI
    End Sub
    Public ReadOnly Property meldung() As String
        Get
            Return _meldung
        End Get
    End Property

End Class
