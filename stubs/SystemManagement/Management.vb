' Stand-in for System.Management (WMI): the query of Win32_NetworkAdapterConfiguration (IPAddress, MacAddress)
' answered from this machine's network interfaces, since WMI throws under Mono.
Imports System.Net.NetworkInformation

Namespace System.Management

    ''' <summary>
    ''' Runs a WQL "Select ... From Win32_NetworkAdapterConfiguration" query; other classes are not
    ''' served.
    ''' </summary>
    Public Class ManagementObjectSearcher
        Private mstrQuery As String

        Public Sub New(ByVal queryString As String)
            mstrQuery = queryString
        End Sub

        ''' <summary>
        ''' One object per adapter other than loopback, in the order the system lists them. As in
        ''' WMI, IPAddress is Nothing for an adapter with no address, and MacAddress is "AA:BB:..".
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim intPos As Integer = InStrRev(mstrQuery, " From ", , CompareMethod.Text)
            If intPos = 0 OrElse Not String.Equals(Trim(Mid(mstrQuery, intPos + 6)), "Win32_NetworkAdapterConfiguration", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Only Win32_NetworkAdapterConfiguration is served: " & mstrQuery)
            End If
            Dim lst As New List(Of ManagementObject)
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                Dim mo As New ManagementObject()
                Dim indirizzi As New List(Of String)
                For Each ua As UnicastIPAddressInformation In nic.GetIPProperties().UnicastAddresses
                    ' IPv4 addresses come first, as WMI lists them.
                    If ua.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then indirizzi.Insert(0, ua.Address.ToString()) Else indirizzi.Add(ua.Address.ToString())
                Next
                If indirizzi.Count > 0 Then mo.Proprieta("IPAddress") = indirizzi.ToArray()
                Dim bytMac As Byte() = nic.GetPhysicalAddress().GetAddressBytes()
                If bytMac.Length > 0 Then mo.Proprieta("MacAddress") = String.Join(":", Array.ConvertAll(bytMac, Function(b) b.ToString("X2")))
                lst.Add(mo)
            Next
            Return New ManagementObjectCollection(lst)
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Private mlstOggetti As List(Of ManagementObject)

        Friend Sub New(ByVal oggetti As List(Of ManagementObject))
            mlstOggetti = oggetti
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstOggetti.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstOggetti.GetEnumerator()
        End Function
    End Class

    Public Class ManagementBaseObject
        Friend Proprieta As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' Nothing for a property the object has no value for.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                Dim valore As Object = Nothing
                Proprieta.TryGetValue(propertyName, valore)
                Return valore
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
    End Class

End Namespace
