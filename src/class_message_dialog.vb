''' <summary>
''' Wraps message boxes with no caption; frage_ja_nein and info return the DialogResult of the box.
''' </summary>
Public Class class_message_dialog
    Implements IDisposable
    'dient zum Anzeigen von Formularinformationen
    Private disposed As Boolean = False
    Private ThisPropertyValue As Integer
    ''' <summary>
    ''' An empty question shows no box and returns DialogResult.None, which matches neither
    ''' DialogResult.Yes nor DialogResult.No.
    ''' </summary>
    Public Function frage_ja_nein(ByVal anfrage As String) As Int32

        If anfrage = "" Then Return DialogResult.None
        Dim d As DialogResult
        d = MessageBox.Show(anfrage, "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Return d
    End Function
    Public Function info(ByVal text) As Object
        Dim d As DialogResult
        d = MessageBox.Show(text, "", MessageBoxButtons.OK, MessageBoxIcon.Question)
        Return d
    End Function
    Public Sub achtung(ByVal info)
        MessageBox.Show(info, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
    Property ThisProperty() As Integer
        Get
            CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(ByVal value As Integer)
            CheckIfDisposed()
            ThisPropertyValue = value
        End Set
    End Property
    ''' <summary>
    ''' After this call ThisProperty throws ObjectDisposedException on both get and set.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' dem System ankündigen, dass wir bereits aufgeräumt haben, dies dient Performance-Zwecken
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Sub CheckIfDisposed()
        If disposed Then Throw New ObjectDisposedException(Me.GetType().ToString, "This object has been disposed.")
    End Sub
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

        ' Überprüfen Sie, ob Dispose schon aufgerufen wurde.
        If Not Me.disposed Then
            ' Objektdaten werden entsorgt, falls disposing Wert True hat.

            If disposing Then
            End If
            MyBase.Finalize()
        End If
        Me.disposed = True
    End Sub
End Class
