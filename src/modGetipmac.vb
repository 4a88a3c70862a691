' Reads the MAC address, DNS host name and an IP address from WMI and returns them through the
' ByRef arguments. Only IP-enabled adapters that have a MAC address are read. Later adapters and
' addresses overwrite earlier ones, so the last one wins. Placeholder values mark a failure
' ("NoGetData") or no MAC found ("NoGetMacData").
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Management

Module modGetipmac
    Public Sub EnumNetworkAdapters(ByRef buf_mac As String, ByRef buf_pcname As String, ByRef buf_ip As String)
        On Error GoTo L0

        Dim strArry As String()
        Dim strSubnetArry As String()
        Dim str As String
        Dim searcher As New ManagementObjectSearcher("SELECT * FROM Win32_NetworkAdapterConfiguration WHERE MACAddress is not null")
        Dim group As ManagementObjectCollection = searcher.Get()
        Dim instance As ManagementObject
        For Each instance In group
            If CBool(instance("IPEnabled")) Then
                'IPアドレスを文字列の配列として取得
                strArry = DirectCast(instance("IPAddress"), String())
                'サブネットマスクを文字列の配列として取得
                strSubnetArry = DirectCast(instance("IPSubnet"), String())
                ' Each address replaces buf_ip, so only the adapter's last listed address is kept.
                For Each str In strArry
                    If modCommon.CheckEmpty(instance("MacAddress")) = False Then
                        buf_mac = instance("MacAddress")
                    End If
                    If modCommon.CheckEmpty(instance("DNSHostName")) = False Then
                        buf_pcname = instance("DNSHostName")
                    End If
                    buf_ip = str
                Next str

                For Each str In strSubnetArry
                Next str
            End If
        Next instance
        group.Dispose()
        searcher.Dispose()

        'MACアドレスが取得できない場合の処理
        If modCommon.CheckEmpty(buf_mac) = True Then GoTo L1

        Exit Sub
L0:
        buf_mac = "00:00:00:00:00:00"
        buf_pcname = "NoGetData"
        buf_ip = "000:000:000:000"
        Exit Sub
L1:
        buf_mac = "00:00:00:00:00:00"
        buf_pcname = "NoGetMacData"
        buf_ip = "000:000:000:000"
    End Sub

End Module
