' Stand-in for WMI's System.Management (ManagementObjectSearcher, ManagementObjectCollection, ManagementObject),
' written from the program's callers (clsLicensing.GetMacAddresses). Mono's System.Management throws
' NotImplementedException, so a query for Win32_NetworkAdapter is answered from this machine's network
' interfaces (System.Net.NetworkInformation): one object per adapter, its "MACAddress" written as WMI writes it
' ("00:1A:2B:3C:4D:5E"), or Nothing for an adapter without one.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net.NetworkInformation
Imports System.Text.RegularExpressions

Namespace System.Management

    ''' <summary>Runs a WQL query ("SELECT ... FROM class") when Get is called.</summary>
    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly m_strQuery As String

        Public Sub New(queryString As String)
            m_strQuery = queryString
        End Sub

        ''' <summary>The objects of the queried class, read afresh on each call.</summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim match = Regex.Match(m_strQuery, "^\s*SELECT\s+.+?\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not match.Success Then Throw New ArgumentException("Invalid query: " & m_strQuery)
            Dim strClass = match.Groups(1).Value
            If Not strClass.Equals("Win32_NetworkAdapter", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Invalid class: " & strClass & " (this stand-in answers Win32_NetworkAdapter only)")
            End If
            Return New ManagementObjectCollection(NetworkAdapters())
        End Function

        ' Every network interface but the loopback (which is no network adapter for WMI).
        Private Shared Function NetworkAdapters() As List(Of ManagementObject)
            Dim adapters As New List(Of ManagementObject)
            For Each nic In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                Dim bytAddress = nic.GetPhysicalAddress().GetAddressBytes()
                Dim objMac As Object = Nothing
                If bytAddress.Length > 0 AndAlso bytAddress.Any(Function(b) b <> 0) Then
                    objMac = String.Join(":", bytAddress.Select(Function(b) b.ToString("X2")))
                End If
                adapters.Add(New ManagementObject(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {{"MACAddress", objMac}}))
            Next
            Return adapters
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>The result of a query; enumerating it gives its ManagementObjects.</summary>
    Public Class ManagementObjectCollection
        Implements IEnumerable, IDisposable

        Private ReadOnly m_lstObjects As List(Of ManagementObject)

        Friend Sub New(lstObjects As List(Of ManagementObject))
            m_lstObjects = lstObjects
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_lstObjects.GetEnumerator()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>One WMI object: its properties read by name.</summary>
    Public Class ManagementBaseObject
        Implements IDisposable

        Private ReadOnly m_dicProperties As Dictionary(Of String, Object)

        Friend Sub New(dicProperties As Dictionary(Of String, Object))
            m_dicProperties = dicProperties
        End Sub

        ''' <summary>A property's value (Nothing when the object has none); a name the class lacks throws.</summary>
        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                Dim objValue As Object = Nothing
                If Not m_dicProperties.TryGetValue(propertyName, objValue) Then Throw New ArgumentException("Not found: " & propertyName)
                Return objValue
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Friend Sub New(dicProperties As Dictionary(Of String, Object))
            MyBase.New(dicProperties)
        End Sub

    End Class

End Namespace
