Imports System.Web
Imports System.Net
Imports System.Linq
Imports System.Net.Sockets

Module WebApi_GetIpAddress

    Public Function GetIpAddress() As String
        Try
            Dim xff As String = HttpContext.Current.Request.ServerVariables("HTTP_X_FORWARDED_FOR")
            Dim strIpAddr As String = HttpContext.Current.Request.ServerVariables("REMOTE_ADDR")
            Dim strIpUserAddr As String = HttpContext.Current.Request.UserHostAddress
            Dim strXF As String = xff
            If strXF Is Nothing Then strXF = ""
            If mBolDebugLog = True Then WriteActivityLog("IP ADDR: " & strIpUserAddr.ToString.PadLeft(15) & " -- REMOTE_ADDR: " & strIpAddr.ToString.PadLeft(15) & " -- HTTP_X_FORWARDED_FOR: " & strXF.ToString.PadLeft(15) & ".", 3)
            Dim address As String = ""
            If IsNothing(xff) Then
                address = HttpContext.Current.Request.UserHostAddress
            Else
                address = HttpContext.Current.Request.Headers("X-Forwarded-For").Split(New Char() {","c}).FirstOrDefault()
            End If
            If address Is Nothing Then
                Return Nothing
            End If
            Dim addrInfo As System.Net.IPAddress = Nothing
            IPAddress.TryParse(address, addrInfo)
            If addrInfo.AddressFamily = AddressFamily.InterNetworkV6 Then
                Dim t = Dns.GetHostEntry(addrInfo).AddressList.First(Function(x) x.AddressFamily = AddressFamily.InterNetwork)
                addrInfo = t
            End If
            mIpaddr = addrInfo.ToString.PadLeft(15)
            Return addrInfo.ToString.PadLeft(15)
        Catch ex As Exception
            WriteActivityLog("Error on GetIpAddress -- " & ex.Message, 2)
            mIpaddr = "xxx.xxx.xxx.xxx"
            Return "xxx.xxx.xxx.xxx"
        End Try
    End Function

End Module
