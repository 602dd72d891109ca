Imports System.Net.NetworkInformation

''' <summary>
''' Gives this machine's network card address as twelve hex digits, e.g. "00155D000001".
''' </summary>
Public Class class_physical_addres
    Implements IDisposable

    Private ThisPropertyValue As Integer

    Sub New(ByVal SomeValue As Integer)
        ThisPropertyValue = SomeValue
    End Sub

    ''' <summary>
    ''' The first card that is not a loopback and has an address; "" when there is none.
    ''' </summary>
    Public Function getAddress() As String
        For Each karte As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            Dim adresse As String = karte.GetPhysicalAddress().ToString()
            If karte.NetworkInterfaceType <> NetworkInterfaceType.Loopback And adresse.Length = 12 Then
                Return adresse
            End If
        Next
        Return ""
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
