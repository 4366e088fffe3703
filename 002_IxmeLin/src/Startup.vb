Imports Owin

Imports Microsoft.Owin.Cors
Imports Microsoft.Owin.Security.Jwt
Imports Microsoft.Owin.Security

Imports System.Data

''' <summary>
''' The OWIN host calls Configuration once at startup, so the logging setup and middleware
''' registration below apply for the life of the app.
''' </summary>
Public Class Startup
    Public Sub Configuration(app As IAppBuilder)


        ' CreateDirectory does nothing if the folder already exists. The path is built by plain
        ' concatenation, so mPathAppDocs must end with a separator, as in "C:\Docs\" giving
        ' "C:\Docs\Logs".
        System.IO.Directory.CreateDirectory(mPathAppDocs & "Logs")

        ' With mStrLogSuffix "_01", the error log becomes "Logs\WebApi_01_Error.log". These
        ' properties must be set before Configure so that appenders reading them get these paths.
        log4net.GlobalContext.Properties("LogFileName") = mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & ".log"
        log4net.GlobalContext.Properties("LogFileNameError") = mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & "_Error.log"
        log4net.GlobalContext.Properties("LogFileNameDebug") = mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & "_Debug.log"
        log4net.GlobalContext.Properties("LogFileNameUpload") = mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & "_Upload.log"
        log4net.GlobalContext.Properties("LogFileNameAuth") = mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & "_Auth.log"
        log4net.GlobalContext.Properties("LogFileNameREST") = mStrJWTLogFile

        log4net.Config.XmlConfigurator.Configure()
        ' The loggers are fetched only after Configure, so they are bound to the configured
        ' appenders.
        Weblogger = log4net.LogManager.GetLogger("LordaTec_Pdv_Appender")
        WebloggerUpload = log4net.LogManager.GetLogger("LordaTec_Pdv_AppenderUpload")
        WebloggerAuth = log4net.LogManager.GetLogger("GallaDex_RESTful_jwt_Auth")
        RestLogger = log4net.LogManager.GetLogger("GallaDex_RESTful_jwt_REST")

        mBolOwinWebApi = False

        ' CORS is registered before JWT, so it runs first in the pipeline and allows every origin,
        ' header and method.
        app.UseCors(CorsOptions.AllowAll)
        ' In Passive mode, tokens are validated only when a caller asks this middleware to
        ' authenticate, not on every request. The signing key is the UTF-8 bytes of mStrSecretKey.
        app.UseJwtBearerAuthentication(New JwtBearerAuthenticationOptions() With {
           .AuthenticationMode = AuthenticationMode.Passive,
           .TokenValidationParameters = New Microsoft.IdentityModel.Tokens.TokenValidationParameters With {
            .ValidateIssuer = True,
            .ValidateAudience = True,
            .ValidateIssuerSigningKey = True,
            .ValidIssuer = mStrIssuerURL,
            .ValidAudience = mStrAudience,
            .IssuerSigningKey = New Microsoft.IdentityModel.Tokens.SymmetricSecurityKey(System.Text.Encoding.UTF8.GetBytes(mStrSecretKey)),
            .ValidateLifetime = True,
            .LifetimeValidator = AddressOf LifetimeValidator
          }
       })
    End Sub

    ''' <summary>
    ''' Replaces the default lifetime check. A token passes only if it has an expiry later than now
    ''' in UTC. notBefore is ignored and no clock skew is allowed: with an expiry of 10:00, a token
    ''' passes at 09:59 and fails at 10:00.
    ''' </summary>
    Public Function LifetimeValidator(notBefore As DateTime?,
                                      expires As DateTime?,
                                      securityToken As Microsoft.IdentityModel.Tokens.SecurityToken,
                                      validationParameters As Microsoft.IdentityModel.Tokens.TokenValidationParameters) As Boolean
        If expires.HasValue Then
            If DateTime.UtcNow < expires.Value Then
                Return True
            End If
        End If
        Return False
    End Function
End Class
