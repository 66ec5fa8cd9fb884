' getAddress returns the MAC address of the first network interface, in the order
' GetAllNetworkInterfaces lists them, that is neither loopback nor tunnel; it returns an empty
' string when no such interface exists. The disposed flag guards only ThisProperty: after Dispose
' sets it, CheckIfDisposed makes every read or write of the property throw
' ObjectDisposedException, while getAddress keeps working.
Imports System

Public Class class_physical_addres
    Implements IDisposable


    Private ThisPropertyValue As Integer
    Private disposed As Boolean = False

    Public Function getAddress() As String
        Dim nic As NetworkInformation.NetworkInterface, i As Integer
        Dim networkInterfaces() As NetworkInformation.NetworkInterface = NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
        i = 0
        While i < networkInterfaces.Length
            nic = networkInterfaces(i)
            With nic
                ' The first match wins whatever its operational status, so a disabled adapter can
                ' still supply the address.
                If (.NetworkInterfaceType <> NetworkInformation.NetworkInterfaceType.Loopback) And (.NetworkInterfaceType <> NetworkInformation.NetworkInterfaceType.Tunnel) Then 'Only display physical interfaces
                    ' PhysicalAddress.ToString gives the bytes as uppercase hex with no
                    ' separators, for example 001122AABBCC.
                    Return .GetPhysicalAddress.ToString  'Show Media Access Control (MAC) Address
                End If
            End With
            nic = Nothing
            i += 1
        End While
        ' Reached when the interface list is empty or holds only loopback and tunnel interfaces.
        Return ""
    End Function


    Public Property ThisProperty() As Integer
        Get
            Call CheckIfDisposed()
            Return ThisPropertyValue
        End Get
        Set(value As Integer)
            Call CheckIfDisposed()
            ThisPropertyValue = value
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Call Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub CheckIfDisposed()
        'If the class has been disposed, raise an exception
        If disposed = True Then
            Throw New ObjectDisposedException(Me.GetType.ToString, "This object has been disposed.")
        End If
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposed Then
            If disposing Then
                ' Dispose of other managed resources
            End If
            ' Dispose of unmanaged resources
            Finalize()
        End If
        ' The flag is set on every call, so a second Dispose skips the cleanup block.
        disposed = True
    End Sub

End Class
