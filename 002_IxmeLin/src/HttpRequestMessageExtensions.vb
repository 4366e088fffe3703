Imports System.Linq
Imports System.Net.Http

''' <summary>
''' Rebuilds the scheme and host that the client used, preferring proxy headers over the request
''' URI, and then appends the configured base path.
''' </summary>
Public Module HttpRequestMessageExtensions
    Public Function ComputeHostAsSeenByOriginalClient(req As HttpRequestMessage) As String
        ' Authority includes the port only when it is not the scheme's default. Scheme and port
        ' act as fallbacks when no forwarded headers are present.
        Dim originalHost = req.RequestUri.Authority
        Dim originalScheme = req.RequestUri.Scheme
        Dim originalPort = req.RequestUri.Port

        If req.Headers.Contains("X-Forwarded-Host") Then
            ' A proxy chain may send a comma list. For "a.com,proxy.local" only "a.com" is kept.
            originalHost = req.Headers.GetValues("X-Forwarded-Host").First().Split(","c)(0)
        End If

        If req.Headers.Contains("X-Forwarded-Proto") Then
            Dim scheme = req.Headers.GetValues("X-Forwarded-Proto").First()
            If scheme.IndexOf(",") <> -1 Then
                scheme = scheme.Split(","c)(0)
            End If
            originalScheme = scheme
        End If

        If req.Headers.Contains("X-Forwarded-Port") Then
            Dim port = req.Headers.GetValues("X-Forwarded-Port").First()
            If port.IndexOf(",") <> -1 Then
                port = port.Split(","c)(0)
            End If
            ' If parsing fails, TryParse sets originalPort to 0 rather than keeping the URI port.
            Int32.TryParse(port, originalPort)
        End If

        If mBolDebugLog = True Then
            ' Errors from the debug log are swallowed, so logging can never stop the address from
            ' being returned.
            Try
                WriteActivityLog(originalScheme + "://" + originalHost + mStrBasePath, enumEventLogEntryType.DebugEvent)
            Catch exc As Exception
            End Try
        End If

        If ("http".Equals(originalScheme, StringComparison.InvariantCultureIgnoreCase) AndAlso originalPort = 80) OrElse ("https".Equals(originalScheme, StringComparison.InvariantCultureIgnoreCase) AndAlso originalPort = 443) Then
            Return originalScheme + "://" + originalHost + mStrBasePath
        Else
            Return originalScheme + "://" + originalHost + mStrBasePath
        End If
    End Function
End Module
