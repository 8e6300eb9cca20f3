' Stand-in for System.Management (WMI), which is a Windows service: Mono's System.Management
' throws NotImplementedException. Only what LicKey.GetMAC calls is here, answered for class
' Win32_NetworkAdapterConfiguration from this machine's network interfaces.
Imports System.Collections.ObjectModel
Imports System.Net.NetworkInformation

Namespace System.Management

    Public Class ManagementClass
        Private ReadOnly szPath As String

        Public Sub New(ByVal path As String)
            szPath = path
        End Sub

        Public Function GetInstances() As ManagementObjectCollection
            If szPath <> "Win32_NetworkAdapterConfiguration" Then
                Throw New NotSupportedException("The WMI stand-in answers only for Win32_NetworkAdapterConfiguration.")
            End If
            Dim oReturn As New ManagementObjectCollection
            For Each oAdapter As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Dim oObject As New ManagementObject
                oObject("IPEnabled") = oAdapter.OperationalStatus = OperationalStatus.Up _
                    AndAlso oAdapter.NetworkInterfaceType <> NetworkInterfaceType.Loopback _
                    AndAlso oAdapter.GetIPProperties().UnicastAddresses.Count > 0
                Dim aBytes As Byte() = oAdapter.GetPhysicalAddress().GetAddressBytes()
                ' An adapter with no hardware address gets an empty string, where WMI gives null.
                oObject("MacAddress") = String.Join(":", Array.ConvertAll(aBytes, Function(b) b.ToString("X2")))
                oReturn.Add(oObject)
            Next
            Return oReturn
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits Collection(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Private ReadOnly oProperties As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                ' An unknown name throws KeyNotFoundException here, not ManagementException.
                Return oProperties(propertyName)
            End Get
            Set(ByVal value As Object)
                oProperties(propertyName) = value
            End Set
        End Property
    End Class

End Namespace
