' Small controllers that carry the API's attributes; no controller of the API carries them yet.
Namespace Controllers

    ''' <summary>
    ''' Only callers with the admins role pass. A valid token whose role is users reaches this check
    ''' and gets 403, while a missing or bad token gets 401.
    ''' </summary>
    <Security.Authorize(Roles:="admins")>
    Public Class AdminsOnlyController
        Inherits ApiController
        <Route("t/admins")>
        <HttpGet>
        Public Function GetIt() As String
            Return "ok"
        End Function
    End Class

    ''' <summary>
    ''' MyAuthorize is given no roles, so any valid token passes. A request without a token still
    ''' gets 401.
    ''' </summary>
    <Security.MyAuthorize>
    Public Class SignedInController
        Inherits ApiController
        <Route("t/signed")>
        <HttpGet>
        Public Function GetIt() As String
            Return "ok"
        End Function
    End Class

    Public Class HttpsController
        Inherits ApiController
        ''' <summary>
        ''' RequireHttps answers plain http with 403 and the body "HTTPS Required for this call".
        ''' HttpsValidator below gives the same text with a trailing period.
        ''' </summary>
        <Security.RequireHttps>
        <Route("t/https")>
        <HttpGet>
        Public Function GetRequired() As String
            Return "ok"
        End Function

        <Security.HttpsValidator>
        <Route("t/validated")>
        <HttpGet>
        Public Function GetValidated() As String
            Return "ok"
        End Function

        ''' <summary>
        ''' Only ShowInSwagger actions reach the Swagger document. Both share myapi/shown, so the
        ''' document gets basePath /myapi and one path /shown with get and post.
        ''' </summary>
        <ShowInSwagger>
        <Swagger.Net.Annotations.SwaggerResponse(HttpStatusCode.NotFound, "No existe.")>
        <Route("myapi/shown")>
        <HttpGet>
        Public Function GetShown(Optional q As String = Nothing) As String
            Return "ok"
        End Function

        <ShowInSwagger>
        <Route("myapi/shown")>
        <HttpPost>
        Public Function PostShown() As String
            Return "ok"
        End Function
    End Class

End Namespace
