' Stand-in for WMI (System.Management), compiled into 002_part off Windows, where Mono's
' ManagementObjectSearcher.Get() throws NotImplementedException. It holds only what Form1 calls and
' answers its two queries from this machine: the network adapters and the disks.
Namespace Global.System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly query As String

        Public Sub New(ByVal queryString As String)
            query = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            ' Only the class name inside the query is matched; any property list or WHERE clause
            ' is ignored, unlike WMI, which applies it, and any other class yields an empty
            ' collection.
            If query.IndexOf("Win32_NetworkAdapterConfiguration", StringComparison.OrdinalIgnoreCase) >= 0 Then
                For Each adapter As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
                    If adapter.NetworkInterfaceType = Net.NetworkInformation.NetworkInterfaceType.Loopback Then Continue For
                    Dim addresses As String() = adapter.GetIPProperties().UnicastAddresses.
                        OrderBy(Function(a) If(a.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork, 0, 1)).
                        Select(Function(a) a.Address.ToString()).ToArray()
                    Dim adapterObject As New ManagementObject
                    adapterObject("MACAddress") = String.Join(":", adapter.GetPhysicalAddress().GetAddressBytes().Select(Function(b) b.ToString("X2")))
                    adapterObject("IPEnabled") = adapter.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up AndAlso addresses.Length > 0
                    adapterObject("IPAddress") = addresses
                    result.Add(adapterObject)
                Next
            ElseIf query.IndexOf("Win32_DiskDrive", StringComparison.OrdinalIgnoreCase) >= 0 Then
                For Each disk As String In IO.Directory.GetDirectories("/sys/block")
                    Dim serialFile As String = IO.Path.Combine(disk, "device/serial")
                    Dim diskObject As New ManagementObject
                    diskObject("SerialNumber") = If(IO.File.Exists(serialFile), IO.File.ReadAllText(serialFile).Trim(), "")
                    result.Add(diskObject)
                Next
            End If
            Return result
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                ' A property never set throws KeyNotFoundException here, whereas WMI throws
                ' ManagementException.
                Return properties(propertyName)
            End Get
            Set(ByVal value As Object)
                properties(propertyName) = value
            End Set
        End Property
    End Class

End Namespace
