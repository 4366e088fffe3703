Imports System.Net
Imports System.Net.Http
Imports System.Security.Claims
Imports System.Security.Principal
Imports System.ComponentModel.DataAnnotations
Imports Newtonsoft.Json
Namespace Security
    Public Class AuthorizeAttribute
        Inherits System.Web.Http.AuthorizeAttribute

        ''' <summary>
        ''' The status is chosen from the OWIN user: an unauthenticated caller gets 401, while an
        ''' authenticated caller who failed IsAuthorized gets 403. This separates a missing or
        ''' expired token from a lack of permission.
        ''' </summary>
        Protected Overrides Sub HandleUnauthorizedRequest(actionContext As System.Web.Http.Controllers.HttpActionContext)
            If actionContext.Request.GetOwinContext.Request.User.Identity.IsAuthenticated = False Then
                ' The base call sets its own 401 response, but it is overwritten at the end of
                ' this branch, so only the JSON body built below reaches the client.
                MyBase.HandleUnauthorizedRequest(actionContext)
                Dim strToken As String = String.Empty
                With actionContext.Request
                    Dim hdrs As Headers.HttpRequestHeaders = .Headers
                    Dim mthd As String = .Method.ToString
                    If hdrs.Contains("Authorization") Then
                        strToken = hdrs.GetValues("Authorization").FirstOrDefault
                    End If
                    ' The header value is stored without its scheme word, so "Bearer abc" is
                    ' recorded as "abc"; a header without that prefix is stored unchanged.
                    If strToken.StartsWith("Bearer ") Then strToken = strToken.Replace("Bearer ", "")
                    ' GetIpAddress pads the address on the left to 15 characters; Trim drops that
                    ' padding for the stored record, while the log line below keeps it so its
                    ' columns line up.
                    AddCardexTokens(actionContext.Request.RequestUri.AbsolutePath, mthd, HttpStatusCode.Unauthorized, HttpStatusCode.Unauthorized.ToString, WebApi_GetIpAddress.GetIpAddress.Trim, strToken)
                End With
                'Write Log
                Dim strIpAddr As String = GetIpAddress()
                WriteActivityLog(strIpAddr & " -- " & mStrTokenUserName & " -- " & CInt(HttpStatusCode.Unauthorized) & " -- " & HttpStatusCode.Unauthorized.ToString & " -- " & "Authorization has been denied for this request." _
                , enumEventLogEntryType.AuthEvent)
                ' The anonymous type serializes to a body of the form {"Message": "..."};
                ' assigning the response below stops the request before the controller action
                ' runs.
                Dim json As String = JsonConvert.SerializeObject(New With {.Message = "Authorization has been denied for this request."})
                actionContext.Response = New Net.Http.HttpResponseMessage() With {.StatusCode = Net.HttpStatusCode.Unauthorized, .Content = New StringContent(json, System.Text.Encoding.UTF8, "application/json")}
            Else
                Dim strToken As String = String.Empty
                With actionContext.Request
                    Dim hdrs As Headers.HttpRequestHeaders = .Headers
                    Dim mthd As String = .Method.ToString
                    If hdrs.Contains("Authorization") Then
                        strToken = hdrs.GetValues("Authorization").FirstOrDefault
                    End If
                    If strToken.StartsWith("Bearer ") Then strToken = strToken.Replace("Bearer ", "")
                    AddCardexTokens(actionContext.Request.RequestUri.AbsolutePath, mthd, HttpStatusCode.Forbidden, HttpStatusCode.Forbidden.ToString, WebApi_GetIpAddress.GetIpAddress.Trim, strToken)
                End With
                'Write Log
                Dim strIpAddr As String = GetIpAddress()
                WriteActivityLog(strIpAddr & " -- " & mStrTokenUserName & " -- " & CInt(HttpStatusCode.Forbidden) & " -- " & HttpStatusCode.Forbidden.ToString & " -- " & "Client authenticated but does not have permission to access the requested resource." _
                , enumEventLogEntryType.AuthEvent)
                Dim json As String = JsonConvert.SerializeObject(New With {.Message = "Client authenticated but does not have permission to access the requested resource."})
                actionContext.Response = New Net.Http.HttpResponseMessage() With {.StatusCode = Net.HttpStatusCode.Forbidden, .Content = New StringContent(json, System.Text.Encoding.UTF8, "application/json")}
            End If
        End Sub

        ''' <summary>
        ''' The base OnAuthorization is never called; IsAuthorized is called directly, so in
        ''' MyAuthorizeAttribute the overridden version with its debug bypass is the one used. When
        ''' mBolDebugWebApi is True, every request is let through and recorded as 202 Accepted
        ''' without any check.
        ''' </summary>
        Public Overrides Sub OnAuthorization(actionContext As System.Web.Http.Controllers.HttpActionContext)
            If mBolDebugWebApi = False Then
                'Everything OK (if is authenticated add record to CardexTokens)
                If IsAuthorized(actionContext) = True Then
                    Dim strToken As String = String.Empty
                    With actionContext.Request
                        Dim hdrs As Headers.HttpRequestHeaders = .Headers
                        Dim mthd As String = .Method.ToString
                        If hdrs.Contains("Authorization") Then
                            strToken = hdrs.GetValues("Authorization").FirstOrDefault
                        End If
                        If strToken.StartsWith("Bearer ") Then strToken = strToken.Replace("Bearer ", "")
                        ' On success no Response is set, so the request continues to the action;
                        ' 202 here is only the code written to the record and the log, not what
                        ' the client receives.
                        AddCardexTokens(actionContext.Request.RequestUri.AbsolutePath, mthd, HttpStatusCode.Accepted, HttpStatusCode.Accepted.ToString, WebApi_GetIpAddress.GetIpAddress.Trim, strToken)
                    End With
                    'Write Log
                    Dim strIpAddr As String = GetIpAddress()
                    WriteActivityLog(strIpAddr & " -- " & mStrTokenUserName & " -- " & CInt(HttpStatusCode.Accepted) & " -- " & HttpStatusCode.Accepted.ToString, enumEventLogEntryType.AuthEvent)
                Else
                    'Token might have expired
                    HandleUnauthorizedRequest(actionContext)
                End If
            Else
                'Override for debugging
                Dim strToken As String = String.Empty
                With actionContext.Request
                    Dim hdrs As Headers.HttpRequestHeaders = .Headers
                    Dim mthd As String = .Method.ToString
                    If hdrs.Contains("Authorization") Then
                        strToken = hdrs.GetValues("Authorization").FirstOrDefault
                    End If
                    If strToken.StartsWith("Bearer ") Then strToken = strToken.Replace("Bearer ", "")
                    Dim strRequestPath As String = actionContext.Request.RequestUri.AbsolutePath
                    ' mBolAuthorizationOverride is set only in MyAuthorizeAttribute.IsAuthorized,
                    ' which this branch does not call, so it holds whatever the last call to
                    ' IsAuthorized stored.
                    If mBolAuthorizationOverride = True Then strToken = "DEBUG MODE"
                    Dim strIpAddr As String = WebApi_GetIpAddress.GetIpAddress()
                    WebApi_VarsSubsFunc.AddCardexTokens(strRequestPath, mthd, HttpStatusCode.Accepted, HttpStatusCode.Accepted.ToString, strIpAddr.Trim, strToken)
                    'Write Log
                    WriteActivityLog(strIpAddr & " -- " & mStrTokenUserName & " -- " & CInt(HttpStatusCode.Accepted) & " -- " & HttpStatusCode.Accepted.ToString, enumEventLogEntryType.AuthEvent)
                End With
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Adds a debug bypass to the check while keeping the recording and JSON replies inherited from
    ''' AuthorizeAttribute.
    ''' </summary>
    Public Class MyAuthorizeAttribute
        Inherits AuthorizeAttribute

        Protected Overrides Function IsAuthorized(ByVal actioncontext As System.Web.Http.Controllers.HttpActionContext) As Boolean
            ' The flag is cleared on every call, so a True left by an earlier call does not remain
            ' once GetDebugVar returns False.
            mBolAuthorizationOverride = False
            If GetDebugVar() = True Then
                mBolAuthorizationOverride = True
                ' With the debug variable on, the base class checks of authentication, users and
                ' roles are skipped and the request passes.
                Return True
            End If
            Return MyBase.IsAuthorized(actioncontext)
        End Function

    End Class

    Module UserAuthorization

        ''' <summary>
        ''' Resolves the caller to a User_Data and decides whether the request may go on: r.status
        ''' True means continue with r.user, while False means the caller should send r.response. A
        ''' principal with no claims becomes a fixed anonymous user. When mBolAuthUsers and auth are
        ''' both False, the "user" claim is accepted without a lookup. Otherwise QueryUserData
        ''' decides: a failed query gives 503 and an inactive account gives 401.
        ''' </summary>
        Public Function ValidateUser(ByVal User As IPrincipal, ByVal request As HttpRequestMessage, ByVal strGUID As String, ByVal ip As String, Optional ByVal auth As Boolean = False) As UserValidation
            Dim r As New UserValidation
            Dim strUser As String = String.Empty
            Dim claimsIdentity = TryCast(User.Identity, ClaimsIdentity)
            Dim result As New User_Data
            Try
                If claimsIdentity.Claims.Count > 0 Then 'not anonymous
                    If claimsIdentity IsNot Nothing Then
                        ' The ?. leaves strUser as Nothing when no claim of type "user" exists.
                        strUser = claimsIdentity.Claims.Where(Function(p) Equals(p.Type, "user")).FirstOrDefault?.Value
                    End If
                    If mBolAuthUsers = False AndAlso auth = False Then
                        result.user = strUser
                        result.status = True
                        result.valid = "1"
                        r.status = True
                        r.user = result
                        Return r
                    End If
                    result = QueryUserData(strUser, 0)
                    r.status = True
                    r.user = result
                    ' result.status reports whether the query itself ran; result.valid, checked in
                    ' the Else branch, reports whether the account is active.
                    If Not result.status Then
                        ' query error
                        Dim e As New JSON_Token_ResponseError
                        e.error = "sqlite_error"
                        e.msg = result.msg
                        WriteActivityLog("SessionID: " & strGUID & " -- " & ip & " -- User: " & strUser & " -- " & e.error & " " & e.msg, enumEventLogEntryType.InformationEvent)
                        Dim j As String = JsonConvert.SerializeObject(e)
                        Dim msg As System.Net.Http.HttpResponseMessage = request.CreateResponse(HttpStatusCode.ServiceUnavailable)
                        msg.Content = New StringContent(j, System.Text.Encoding.UTF8, "application/json")
                        msg.Headers.Location = New Uri(request.RequestUri.ToString())
                        ' r.status was set True above and is turned back to False here, so callers
                        ' see a rejection even though r.user is filled.
                        r.status = False
                        r.response = msg
                    Else
                        ' validate user
                        If String.IsNullOrEmpty(result.valid) OrElse result.valid = "0" Then
                            'user not valid
                            Dim e As New JSON_Token_ResponseError
                            ' An empty valid counts the same as "0", so a result that lacks the
                            ' value is treated as an inactive account.
                            e.error = "invalid_grant"
                            e.msg = "Sorry your account is inactive. Please contact your administrator."
                            Dim j As String = JsonConvert.SerializeObject(e)
                            WriteActivityLog("SessionID: " & strGUID & " -- " & ip & " -- User: " & strUser & " -- " & e.error & " " & e.msg, enumEventLogEntryType.InformationEvent)
                            Dim msg As System.Net.Http.HttpResponseMessage = request.CreateResponse(HttpStatusCode.Unauthorized)
                            msg.Content = New StringContent(j, System.Text.Encoding.UTF8, "application/json")
                            msg.Headers.Location = New Uri(request.RequestUri.ToString())
                            r.status = False
                            r.response = msg
                        End If
                    End If
                Else  'is anonymous
                    ' A principal with no claims is not rejected: it gets userid 999, the name
                    ' "Anonymous" and valid "1", so callers receive it as an accepted user.
                    result.status = True
                    result.valid = "1"
                    result.userid = 999
                    result.user = "Anonymous"
                    r.status = True
                    r.user = result
                End If
            Catch ex As Exception
                ' The exception is logged and not rethrown; r is returned with whatever was set
                ' before the failure, so status may be False while response is still Nothing.
                WriteActivityLog("User Error! - " & ex.Message, enumEventLogEntryType.ErrorEventType)
            End Try
            Return r
        End Function

    End Module

    ''' <summary>
    ''' Result of ValidateUser: user is filled when the caller may proceed, and response holds the
    ''' prepared error reply when status is False.
    ''' </summary>
    Public Class UserValidation
        Property status() As Boolean
        Property user() As User_Data
        Property response() As HttpResponseMessage
    End Class

    ''' <summary>
    ''' Only grant_type is marked Required for DataAnnotations validation. The other properties
    ''' start as empty strings or False, so a field not supplied when the object is filled keeps
    ''' that value instead of Nothing.
    ''' </summary>
    Public Class AuthRequest
        Property username() As String = ""
        Property password() As String = ""
        <Required()> Property grant_type() As String
        Property refresh_token() As String = ""
        Property uploadReportsData() As Boolean = False
    End Class

    Public Class Refresh_Token_Data
        Property Status() As Boolean
        Property Msg() As String
        Property RefreshToken() As String
        Property UserId() As Integer
        Property IsValid() As Integer
        Property [Date]() As Date
        Property Ip() As String
    End Class

    Public Class Validate_Token_Post
        Property token() As String
    End Class

    Public Class Validate_Token_Response
        Property msg() As String
        Property isValid() As String
    End Class

    Public Class Validate_Refresh_Token_Post
        Property refresh_token() As String
    End Class

    Public Class Validate_Refresh_Token_Response
        Property userid() As String
        Property isValid() As String
        Property [date]() As String
    End Class

    Public Class Auth_Response
        Property msg() As String
    End Class

    Public Class ValidateUserClass
        Property user() As String
        Property password() As String
    End Class

End Namespace
