' Stand-in for Microsoft.Owin.Security.Jwt (not served by the registry): the members that
' Startup calls. It hands the bearer token to Microsoft.Owin.Security.OAuth's middleware and
' validates it with System.IdentityModel.Tokens.Jwt and the given TokenValidationParameters.
Imports System.IdentityModel.Tokens.Jwt
Imports System.Security.Claims
Imports Microsoft.IdentityModel.Tokens
Imports Microsoft.Owin.Security
Imports Microsoft.Owin.Security.OAuth
Imports Owin

Namespace Microsoft.Owin.Security.Jwt

    Public Class JwtBearerAuthenticationOptions
        Public Property AuthenticationType As String = "Bearer"
        Public Property AuthenticationMode As AuthenticationMode = AuthenticationMode.Active
        Public Property TokenValidationParameters As TokenValidationParameters
    End Class

    ''' <summary>
    ''' Turns a JWT into an AuthenticationTicket; Nothing when the token does not validate.
    ''' </summary>
    Public Class JwtFormat
        Implements ISecureDataFormat(Of AuthenticationTicket)

        Private ReadOnly options As JwtBearerAuthenticationOptions

        Public Sub New(opts As JwtBearerAuthenticationOptions)
            options = opts
        End Sub

        Public Function Protect(data As AuthenticationTicket) As String Implements ISecureDataFormat(Of AuthenticationTicket).Protect
            Throw New NotSupportedException()
        End Function

        Public Function Unprotect(protectedText As String) As AuthenticationTicket Implements ISecureDataFormat(Of AuthenticationTicket).Unprotect
            Try
                Dim validated As SecurityToken = Nothing
                Dim principal = New JwtSecurityTokenHandler().ValidateToken(protectedText, options.TokenValidationParameters, validated)
                Dim identity As New ClaimsIdentity(principal.Claims, options.AuthenticationType)
                Dim props As New AuthenticationProperties()
                If validated.ValidTo > DateTime.MinValue Then props.ExpiresUtc = validated.ValidTo
                Return New AuthenticationTicket(identity, props)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

    Public Module JwtBearerAuthenticationExtensions
        <System.Runtime.CompilerServices.Extension>
        Public Function UseJwtBearerAuthentication(app As IAppBuilder, options As JwtBearerAuthenticationOptions) As IAppBuilder
            ' Uses options without a null check, so Nothing fails here with a
            ' NullReferenceException, where the library's extension throws ArgumentNullException
            ' first.
            Return app.UseOAuthBearerAuthentication(New OAuthBearerAuthenticationOptions With {
                .AuthenticationType = options.AuthenticationType,
                .AuthenticationMode = options.AuthenticationMode,
                .AccessTokenFormat = New JwtFormat(options)
            })
        End Function
    End Module

End Namespace
