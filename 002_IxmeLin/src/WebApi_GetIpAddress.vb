Imports System.Web
Imports System.Net
Imports System.Linq
Imports System.Net.Sockets

Module WebApi_GetIpAddress

    ''' <summary>
    ''' Returns the client address padded on the left to 15 characters and also stores it in
    ''' mIpaddr. Any exception, such as an unparsable REMOTE_ADDR, is logged and yields
    ''' "xxx.xxx.xxx.xxx" instead.
    ''' </summary>
    Public Function GetIpAddress() As String
        Try
            Dim xff As String = HttpContext.Current.Request.ServerVariables("HTTP_X_FORWARDED_FOR")
            Dim strIpAddr As String = HttpContext.Current.Request.ServerVariables("REMOTE_ADDR")
            Dim strIpUserAddr As String = HttpContext.Current.Request.UserHostAddress
            Dim strXF As String = xff
            If strXF Is Nothing Then strXF = ""
            If mBolDebugLog = True Then WriteActivityLog("IP ADDR: " & strIpUserAddr.PadLeft(15) & " -- REMOTE_ADDR: " & strIpAddr.PadLeft(15) & " -- HTTP_X_FORWARDED_FOR: " & strXF.PadLeft(15) & ".", enumEventLogEntryType.DebugEvent)
            Dim address As String = ""
            ' X-Forwarded-For is taken only from a proxy on this machine, and then its last entry, the
            ' address that proxy saw; any other caller could write the header itself.
            If IsNothing(xff) OrElse Not IPAddress.IsLoopback(IPAddress.Parse(strIpAddr)) Then
                address = HttpContext.Current.Request.UserHostAddress
            Else
                ' For a header of "a, b" the last element is " b"; the leading space is removed by
                ' the Trim below.
                address = HttpContext.Current.Request.Headers("X-Forwarded-For").Split(New Char() {","c}).LastOrDefault()
            End If
            If address Is Nothing Then
                Return Nothing
            End If
            Dim addrInfo As System.Net.IPAddress = Nothing
            ' If the chosen entry does not parse as an address, REMOTE_ADDR is used instead.
            If Not IPAddress.TryParse(address.Trim, addrInfo) Then addrInfo = IPAddress.Parse(strIpAddr)
            If addrInfo.AddressFamily = AddressFamily.InterNetworkV6 Then
                ' An IPv4 address carried inside IPv6, as in ::ffff:a.b.c.d, is written back in
                ' dotted IPv4 form, so the same client logs the same way over either stack.
                addrInfo = If(addrInfo.IsIPv4MappedToIPv6, addrInfo.MapToIPv4(), addrInfo)
            End If
            ' 15 is the length of the longest dotted IPv4 address, so those line up in logs;
            ' longer IPv6 text is not cut.
            mIpaddr = addrInfo.ToString.PadLeft(15)
            Return addrInfo.ToString.PadLeft(15)
        Catch ex As Exception
            WriteActivityLog("Error on GetIpAddress -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
            mIpaddr = "xxx.xxx.xxx.xxx"
            Return "xxx.xxx.xxx.xxx"
        End Try
    End Function

End Module
