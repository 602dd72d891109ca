''' <summary>
''' Event data carrying one string, set by the constructor and later readable or replaceable through
''' newName.
''' </summary>
Public Class class_panel1
    Inherits EventArgs

    Sub New(ByVal newNameI As String)
        _newName = newNameI
    End Sub

    Private _newName As String
    Public Property newName() As String
        Get
            Return _newName
        End Get
        Set(ByVal value As String)
            ' Any value, including Nothing, is stored unchanged.
            _newName = value
        End Set
    End Property
End Class
