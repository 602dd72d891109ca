Public Class class_checkip
    Implements IDisposable

    Public myWebClient As New System.Net.WebClient()
    Dim meineip As String
    Public tageBisher As String

    Private ThisPropertyValue As Integer
    Private disposed As Boolean = False

    Sub New(ByVal SomeValue As Integer)
        ThisPropertyValue = SomeValue
    End Sub


    Public Function checkip(ByVal lb As Label) As Boolean

        Dim meineMac As String


        Dim arraymac As New SortedList
        arraymac.Add(0, "00155D000001")
        arraymac.Add(1, "00155D000002")


        Dim serverMessage As String = ""

        Try

            Using mac As New class_physical_addres(2)

                meineMac = mac.getAddress
            End Using

            If arraymac.ContainsValue(meineMac) = True Then
                emailControll.checkIP.Enabled = False
                Return True
            End If


            Dim pageContents As Object
            pageContents = myWebClient.DownloadData("http://www.mailserver-vendor.example/email_server/php/incom_user.php?mac=" & meineMac)

            Dim ich As Integer
            For ich = 0 To pageContents.length - 1

                serverMessage = serverMessage & Chr(pageContents(ich))
            Next

            Dim array() As String = serverMessage.Split("|")

            meineip = array(0)
            tageBisher = array(1)
            lb.Text = tageBisher
            If tageBisher < 0 Then
                emailControll.checkIP.Enabled = False
                MsgBox("Sie haben das Programm jetzt " & (33 - tageBisher).ToString & " Tage getestet." & vbNewLine & "33 Tage ist der Testzeitraum. Bitte senden Sie " & vbNewLine & "an support@mailserver-vendor.example eine Email, dann können " & vbNewLine & "wir Sie als Nutzer eingetragen werden.")
                End
            End If

            ' connection dispose

            myWebClient.Dispose()
            myWebClient = Nothing

        Catch ex As Exception

        End Try


        ' ist die ip oder das datum noch ok
        Try
            Dim array() As String = meineip.Split(".")
            If array.Length = 4 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

        End Try

    End Function

    Public Property ThisProperty() As Integer
        Get
            CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(ByVal value As Integer)
            CheckIfDisposed()
            ThisPropertyValue = value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Dispose of the managed and unmanaged resources
        ' associated with this class
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub CheckIfDisposed()
        ' If this object is disposed, then no further operations
        ' can be performed on this object.  This method throws
        ' and exception when any operation is performed on this
        ' object after it has already been disposed.

        If (Me.disposed) Then
            Throw New ObjectDisposedException(Me.GetType().ToString, _
                               "This object has been disposed.")
        End If
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' This method is called by the class user and by the Finalize
        ' method defined in this class.

        If (Not Me.disposed) Then
            ' If disposing is true, then both managed and unmanaged resources
            ' can be disposed.
            If (disposing) Then
                ' Dispose of the managed resources here
            End If

            ' Dispose of the unmanaged resources here
            Me.Finalize()
        End If

        Me.disposed = True
    End Sub
End Class
