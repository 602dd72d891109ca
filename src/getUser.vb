Public Class getUser

    Implements IDisposable

    ''' <summary>
    ''' Keys are the column-4 cell values of every grid row, kept sorted; each value is the current
    ''' time.
    ''' </summary>
    Public Function getUser() As SortedList

        Dim _liste As New SortedList

        Dim i As Integer
        For i = 0 To emailControll.DGV.RowCount - 1

            ' SortedList.Add throws on a duplicate or Nothing key, so a repeated or empty cell
            ' aborts the call.
            _liste.Add(emailControll.DGV.Item(4, i).Value, Now())
        Next

        Return _liste

    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' So ermitteln Sie überflüssige Aufrufe

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Diesen Code hinzufügen, um das Dispose-Muster richtig zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie oben in Dispose(ByVal disposing As Boolean) Bereinigungscode ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
