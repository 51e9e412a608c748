' Stand-in for WMI (System.Management), a Windows service that this machine does not have. It
' answers the classes that the parts query from this machine's own data: its network interfaces,
' /proc/cpuinfo and /sys/block. Property names are case-insensitive, as in WMI.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Namespace Global.System.Management

    Public Class PropertyData
        Public Value As Object
    End Class

    Public Class ManagementObject
        Inherits Dictionary(Of String, Object)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public ReadOnly Property Properties(ByVal name As String) As PropertyData
            Get
                Return New PropertyData With {.Value = Me(name)}
            End Get
        End Property
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly className As String

        ' The query is "SELECT * FROM <class>".
        Public Sub New(ByVal query As String)
            ' Only the last word is taken as the class, so any WHERE clause is ignored, unlike
            ' WMI.
            className = query.Trim().Split(" "c).Last()
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim found As New ManagementObjectCollection()
            Select Case className.ToLowerInvariant()
                Case "win32_networkadapterconfiguration"
                    For Each ni As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                        If ni.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                        Dim ips As String() = (From a In ni.GetIPProperties().UnicastAddresses
                                               Where a.Address.AddressFamily = AddressFamily.InterNetwork
                                               Select address = a.Address.ToString()).ToArray()
                        Dim mac As Byte() = ni.GetPhysicalAddress().GetAddressBytes()
                        Dim mo As New ManagementObject()
                        mo("IPEnabled") = ips.Length > 0
                        mo("Description") = ni.Description
                        mo("MACAddress") = String.Join(":", mac.Select(Function(b) b.ToString("X2")))
                        mo("SettingID") = ni.Id
                        ' Only IPv4 addresses are listed, and an adapter without any gets an empty
                        ' array; WMI also lists IPv6 and gives null.
                        mo("IPAddress") = ips
                        found.Add(mo)
                    Next
                Case "win32_processor"
                    Dim info As New Dictionary(Of String, String)
                    For Each line As String In File.ReadAllLines("/proc/cpuinfo")
                        Dim parts As String() = line.Split(New Char() {":"c}, 2)
                        If parts.Length = 2 AndAlso Not info.ContainsKey(parts(0).Trim()) Then info(parts(0).Trim()) = parts(1).Trim()
                    Next
                    Dim mo As New ManagementObject()
                    mo("ProcessorId") = ""
                    If info.ContainsKey("cpu family") AndAlso info.ContainsKey("model") AndAlso info.ContainsKey("stepping") Then
                        ' The CPUID signature: stepping, model, family, extended model, extended family.
                        Dim family As Integer = CInt(info("cpu family"))
                        Dim model As Integer = CInt(info("model"))
                        Dim signature As Integer = CInt(info("stepping")) Or (model And &HF) << 4 Or Math.Min(family, 15) << 8 Or (model >> 4) << 16 Or Math.Max(family - 15, 0) << 20
                        ' This gives eight hex digits, whereas the ProcessorId from WMI has 16.
                        mo("ProcessorId") = signature.ToString("X8")
                    End If
                    mo("Name") = If(info.ContainsKey("model name"), info("model name"), "")
                    found.Add(mo)
                Case "win32_diskdrive"
                    For Each disk As String In Directory.GetDirectories("/sys/block")
                        Dim name As String = Path.GetFileName(disk)
                        If name.StartsWith("loop") OrElse name.StartsWith("ram") OrElse name.StartsWith("zram") Then Continue For
                        Dim modelFile As String = Path.Combine(disk, "device/model")
                        Dim mo As New ManagementObject()
                        mo("Model") = If(File.Exists(modelFile), File.ReadAllText(modelFile).Trim(), name)
                        found.Add(mo)
                    Next
            End Select
            ' An unknown class gives an empty collection here; WMI throws instead.
            Return found
        End Function
    End Class

End Namespace
