Public Class class_emailinhalt3
    Implements IDisposable
    Public email_von As String = ""
    Public email_an As String = ""
    Private emailInhalt As String = ""
    ''' <summary>
    ''' Names containing "_n.mail" are read with leseIniK, all others with leseIniK_Crypt. Any
    ''' failure is swallowed and leaves email_von and email_an as they were.
    ''' </summary>
    Public Sub extract(ByVal pfad)
        Try

            Using scr As New class_save_read
                If pfad.ToString().IndexOf("_n.mail") > -1 Then emailInhalt = scr.leseIniK(pfad) Else emailInhalt = scr.leseIniK_Crypt(pfad)
            End Using

            ' A header is found at a line start only, so "Reply-To:" or "Delivered-To:" before it do
            ' not count; the LF put in front lets the first line match as well.
            email_von = emailInhalt.Substring((vbLf & emailInhalt).ToLower.IndexOf(vbLf & "from:") + 6)
            ' The sender is cut at the next carriage return and reduced to the address inside
            ' angle brackets.
            email_von = nurEmail(email_von.Substring(0, email_von.IndexOf(vbCr)).Trim())

            email_an = emailInhalt.Substring((vbLf & emailInhalt).ToLower.IndexOf(vbLf & "to:") + 3)
            ' Unlike the sender, the recipient keeps any display name and angle brackets.
            email_an = email_an.Substring(0, email_an.IndexOf(vbCr)).Trim()

           

        Catch ex As Exception

        End Try
    End Sub
    Private Function nurEmail(ByVal emailI)
        Dim emailK As String = emailI
        If emailK.IndexOf("<") = -1 Then
            Return emailI
        Else
            emailK = emailK.Substring(emailK.IndexOf("<") + 1)
            emailK = emailK.Substring(0, emailK.IndexOf(">"))
            Return emailK
        End If
    End Function
#Region "IDisposable Support"
    Private disposedValue As Boolean ' Ermitteln Sie, ob Dispose mehrmals aufgerufen wird.

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Neuer Code, um ordnungsgemäßes Entsorgen durch „Using“ hinzuzufügen.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Den Bereinigungscode oben in "Dispose(ByVal disposing As Boolean)" einfügen.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
