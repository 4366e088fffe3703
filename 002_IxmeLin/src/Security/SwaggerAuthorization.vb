Imports System.Data.SQLite
Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports System.Threading.Tasks
Imports Newtonsoft.Json

Namespace Security
    ''' <summary>
    ''' Swagger access control (params.swagAuth): the Swagger pages need HTTP Basic credentials of an
    ''' active swagger user. Each try writes a cardex_swagger row and the user's last access.
    ''' </summary>
    Public Class SwaggerAuthorizationHandler
        Inherits DelegatingHandler

        ''' <summary>
        ''' Requests outside /swagger/ go straight on. A Swagger request passes only when its Basic
        ''' credentials match a swagger row; otherwise it is answered here with a 401. Either way
        ''' the outcome is then written to cardex_swagger, to the swagger row and to the auth log.
        ''' </summary>
        Protected Overrides Async Function SendAsync(request As HttpRequestMessage, cancellationToken As CancellationToken) As Task(Of HttpResponseMessage)
            Dim strPath As String = request.RequestUri.AbsolutePath
            ' The application's virtual root is cut off first, so under "/api" the path
            ' "/api/swagger/ui/index" is tested as "/swagger/ui/index". At the site root "/" trims
            ' to "" and nothing is cut. Case is ignored.
            If Not strPath.Substring(request.GetRequestContext().VirtualPathRoot.TrimEnd("/"c).Length).StartsWith("/swagger/", StringComparison.OrdinalIgnoreCase) Then
                Return Await MyBase.SendAsync(request, cancellationToken)
            End If

            Dim strUser As String = String.Empty, strPassword As String = String.Empty
            Dim auth = request.Headers.Authorization
            ' The scheme test is case-sensitive. With the limit of two parts, "alice:pa:ss" gives
            ' user "alice" and password "pa:ss". A value without a colon gives an empty password,
            ' and bad Base64 leaves both empty.
            If auth IsNot Nothing AndAlso auth.Scheme = "Basic" Then
                Try
                    Dim parts = Text.Encoding.UTF8.GetString(Convert.FromBase64String(auth.Parameter)).Split(New Char() {":"c}, 2)
                    strUser = parts(0).ToLower
                    If parts.Length = 2 Then strPassword = parts(1)
                Catch ex As Exception
                End Try
            End If
            Dim strIpAddr As String = GetIpAddress().Trim

            Dim bolValid As Boolean = False
            Try
                Using conn As New SQLiteConnection(mStrSQLiteConnString)
                    conn.Open()
                    ' SQLite's = on TEXT is case-sensitive by default, and the name was lowered
                    ' above, so only usernames stored in lower case can match.
                    Using cmd As New SQLiteCommand("SELECT password, status FROM swagger WHERE username = @username", conn)
                        cmd.Parameters.AddWithValue("@username", strUser)
                        Using r As SQLiteDataReader = cmd.ExecuteReader()
                            If r.Read() Then
                                ' Access needs a status of exactly "1" and a matching hash. No
                                ' row, or a database error, leaves bolValid False, and the request
                                ' is denied.
                                bolValid = ReadNullAsEmptyString(r, "status") = "1" AndAlso SimpleHash.VerifyHash(strPassword, "SHA256", ReadNullAsEmptyString(r, "password"))
                            End If
                        End Using
                    End Using
                End Using
            Catch ex As Exception
                WriteActivityLog("Swagger user -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
            End Try

            Dim response As HttpResponseMessage
            If bolValid Then
                response = Await MyBase.SendAsync(request, cancellationToken)
            Else
                Dim json As String = JsonConvert.SerializeObject(New With {.Message = "Authorization has been denied for this request."})
                response = New HttpResponseMessage(HttpStatusCode.Unauthorized) With {.Content = New StringContent(json, System.Text.Encoding.UTF8, "application/json")}
                ' The Basic challenge makes a browser ask for the user and password.
                response.Headers.WwwAuthenticate.Add(New Headers.AuthenticationHeaderValue("Basic"))
            End If

            ' Runs for allowed and denied requests alike. The UPDATE only touches an existing
            ' swagger row. A failure here is only logged and never changes the response.
            Try
                Using conn As New SQLiteConnection(mStrSQLiteConnString)
                    conn.Open()
                    Using cmd As New SQLiteCommand("INSERT INTO cardex_swagger (username, ipaddr, status, statusMsg, requestUri) VALUES (@username, @ipaddr, @status, @statusMsg, @requestUri);
UPDATE swagger SET lastaccess = CURRENT_TIMESTAMP, laststatus = @statusMsg, lastipaddr = @ipaddr WHERE username = @username;", conn)
                        cmd.Parameters.AddWithValue("@username", strUser)
                        cmd.Parameters.AddWithValue("@ipaddr", strIpAddr)
                        ' The status is stored both as a number and as a name, e.g. 401 and
                        ' "Unauthorized".
                        cmd.Parameters.AddWithValue("@status", CInt(response.StatusCode))
                        cmd.Parameters.AddWithValue("@statusMsg", response.StatusCode.ToString)
                        cmd.Parameters.AddWithValue("@requestUri", strPath)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As Exception
                WriteActivityLog("cardex_swagger -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
            End Try
            'Write Log
            WriteActivityLog(strIpAddr & " -- " & strUser & " -- " & CInt(response.StatusCode) & " -- " & response.StatusCode.ToString & " -- " & strPath, enumEventLogEntryType.AuthEvent)
            Return response
        End Function

    End Class
End Namespace
