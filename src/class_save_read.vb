Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Reads and writes the program's files whole: mail and password files by their full path, the
''' settings files by their name in the folder the program was started from. The "_Crypt" variants
''' go through class_crypt, so the file does not hold plain text.
''' </summary>
Public Class class_save_read
    Implements IDisposable

    Public Function leseIniK(ByVal pfad) As String
        Return File.ReadAllText(pfad)
    End Function

    Public Sub schreibeIniK(ByVal pfad, ByVal text)
        File.WriteAllText(pfad, text)
    End Sub

    Public Function leseIniK_Crypt(ByVal pfad) As String
        Using crypt As New class_crypt
            Return crypt.crypt_decrypt("decrypt", File.ReadAllText(pfad), False)
        End Using
    End Function

    Public Sub schreibeIniK_Crypt(ByVal pfad, ByVal text)
        Using crypt As New class_crypt
            File.WriteAllText(pfad, crypt.crypt_decrypt("crypt", text, False))
        End Using
    End Sub

    ''' <summary>
    ''' A settings file that is not there reads as "".
    ''' </summary>
    Public Function leseIniKomplett(ByVal name) As String
        If File.Exists(name) = False Then Return ""
        Return File.ReadAllText(name)
    End Function

    Public Function schreibeIniKomplett(ByVal name, ByVal text) As Boolean
        Try
            File.WriteAllText(name, text)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' POP3 PASS: the password stored (crypted) in the password file equals the given one.
    ''' </summary>
    Public Function checkPerPASS(ByVal passwortDatei, ByVal passwort) As Boolean
        If File.Exists(passwortDatei) = False Then Return False
        Return leseIniK_Crypt(passwortDatei) = passwort
    End Function

    ''' <summary>
    ''' POP3 APOP (RFC 1939): digest is the MD5 of the greeting's time stamp followed by the stored
    ''' password, in lower-case hex.
    ''' </summary>
    Public Function checkPerAPOP(ByVal zeitStempel, ByVal passwortDatei, ByVal digest) As Boolean
        If File.Exists(passwortDatei) = False Then Return False
        Dim hash As String = ""
        Using md5 As MD5 = MD5.Create()
            For Each b As Byte In md5.ComputeHash(Encoding.UTF8.GetBytes(zeitStempel & leseIniK_Crypt(passwortDatei)))
                hash &= b.ToString("x2")
            Next
        End Using
        Return hash = digest
    End Function

    ''' <summary>
    ''' A value in a settings file whose fields are split on "|" or ";;": "%", "|" and ";" are
    ''' written as "%25", "%7C" and "%3B", so no value shifts the fields after it.
    ''' </summary>
    Public Shared Function maskiereTrenner(ByVal wert) As String
        Return (wert & "").Replace("%", "%25").Replace("|", "%7C").Replace(";", "%3B")
    End Function

    Public Shared Function demaskiereTrenner(ByVal wert) As String
        Return (wert & "").Replace("%3B", ";").Replace("%7C", "|").Replace("%25", "%")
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

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
