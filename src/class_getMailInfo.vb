' Lists the mail files of one login under pfadMail. Mails live in a folder named after the login
' with dots turned into underscores, and mails already shown live in a sibling folder with
' "_angezeigt" appended. getMail returns every mail, getMailAngezeigt returns the names of shown
' mails, and getMailAngezeigtSave returns only the mails not yet shown. The two methods that build
' mailInfo lists also add each full path to pop_server.ListBox_pop3. If an exception is thrown,
' each method returns Nothing, because its Catch falls through without a Return.
Imports System.IO
Public Class class_getMailInfo
    Implements IDisposable
    Private loginName As String = ""
    Private loginServer As String = ""
    Private pfadMail As String = ""

    Public Sub New(ByVal ln, ByVal pM)
        loginName = ln
        pfadMail = pM
    End Sub
    Public Overloads Function getMail() As Object
        Try
            Dim anzMailX As New SortedList

            ' Example: loginName "max.muster" with pfadMail "D:\Mail" gives "D:\Mail\max_muster\".
            Dim pfad_user As String = pfadMail & "\" & loginName.Replace(".", "_") & "\"
            Dim di As DirectoryInfo = New DirectoryInfo(pfad_user)
            ' A missing folder gives an empty list rather than Nothing.
            If di.Exists = False Then Return anzMailX
            Dim f As FileInfo
            Dim ii As Integer = 1
            For Each f In New DirectoryInfo(pfad_user).GetFiles("*.mail")
                pop_server.ListBox_pop3.Items.Add(f.FullName)
                ' Keys run 1 to n in GetFiles order; each value carries the file name, the full
                ' path and the length in bytes.
                anzMailX.Add(ii, New mailInfo(f.Name, f.FullName, f.Length))
                ii = ii + 1
            Next
            Return anzMailX
        Catch ex As Exception

        End Try

    End Function
    Public Function getMailAngezeigt() As Object
        Try
            Dim anzMailX As New SortedList

            Dim pfad_user As String = pfadMail & "\" & loginName.Replace(".", "_") & "_angezeigt\"
            Dim di As DirectoryInfo = New DirectoryInfo(pfad_user)
            If di.Exists = False Then Return anzMailX
            Dim f As FileInfo
            For Each f In New DirectoryInfo(pfad_user).GetFiles("*.mail")
                ' The keys are file names, which are what getMailAngezeigtSave matches on; every
                ' value is simply the time of the call.
                anzMailX.Add(f.Name, Now)
            Next
            Return anzMailX
        Catch ex As Exception

        End Try
    End Function
    Public Function getMailAngezeigtSave() As Object
        'ergänzt Verzeichnis Mails_angezeigt. Erstellt es falls nicht vorhanden ist.

        Try
            'Erstellt Verzeichnis Mails_angezeigt, falls nicht vorhanden.
            Dim anzMailX As New SortedList
            Dim pfad_user As String = pfadMail & "\" & loginName.Replace(".", "_") & "_angezeigt\"
            Dim di As DirectoryInfo = New DirectoryInfo(pfad_user)
            ' Unlike getMailAngezeigt, this creates the shown folder, so it exists afterwards even
            ' if it is empty.
            If di.Exists = False Then di.Create()
            Dim f As FileInfo
            For Each f In New DirectoryInfo(pfad_user).GetFiles("*.mail")
                anzMailX.Add(f.Name, Now)
            Next

            'gleiche Liste der angezeigten mails mit der Liste der noch nicht angezeigten Mails ab
            Dim anzMailX2 As New SortedList
            Dim pfad_user2 As String = pfadMail & "\" & loginName.Replace(".", "_") & "\"
            Dim di2 As DirectoryInfo = New DirectoryInfo(pfad_user2)
            ' A missing inbox returns an empty list, but only after the shown folder has been
            ' created.
            If di2.Exists = False Then Return anzMailX2
            Dim f2 As FileInfo
            Dim ii2 As Integer = 1
            For Each f2 In New DirectoryInfo(pfad_user2).GetFiles("*.mail")
                ' SortedList.Contains checks keys, so a mail counts as shown when a file of the
                ' same name exists in the _angezeigt folder. Example: the inbox holds a.mail and
                ' b.mail and the shown folder holds a.mail, which gives {1: b.mail}.
                If anzMailX.Contains(f2.Name) <> True Then
                    pop_server.ListBox_pop3.Items.Add(f2.FullName)
                    anzMailX2.Add(ii2, New mailInfo(f2.Name, f2.FullName, f2.Length))
                    ii2 = ii2 + 1
                End If
            Next
            Return anzMailX2
        Catch ex As Exception

        End Try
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
''' <summary>
''' One mail file as listed by class_getMailInfo: name is the file name, fullName is its path, and b
''' is its size in bytes.
''' </summary>
Public Class mailInfo

    Public Sub New(ByVal nameI, ByVal fullNameI, ByVal bI)
        name = nameI
        fullName = fullNameI
        b = bI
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

    Private _fullName As String
    Public Property fullName() As String
        Get
            Return _fullName
        End Get
        Set(ByVal Value As String)
            _fullName = Value
        End Set
    End Property


    Private _b As Integer
    Public Property b() As Integer
        Get
            Return _b
        End Get
        Set(ByVal Value As Integer)
            _b = Value
        End Set
    End Property

End Class
