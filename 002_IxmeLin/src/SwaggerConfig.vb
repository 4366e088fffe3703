Imports System.Web.Http
Imports Swagger.Net

Public Module SwaggerConfig
    Public Sub Register(ByVal config As HttpConfiguration)
        ' Swagger document and page, with the Swagger settings of the params row (read by WebApiConfig.Register)
        config.EnableSwagger(
            Sub(c)
                c.SingleApiVersion(mStrSwaggerApiVersion, mStrSwaggerTitle).
                    Description(mStrSwaggerDescription).
                    TermsOfService(mStrSwaggerTermsOfServiceUrl).
                    Contact(Sub(cc) cc.Name(mStrSwaggerContactName).Email(mStrSwaggerContactEmail).Url(mStrSwaggerContactURL))
                c.RootUrl(AddressOf ComputeHostAsSeenByOriginalClient)
                ' ShowInSwaggerAttributeFilter matches the paths that still hold the prefix that ChangeBasepathFilter moves into basePath
                c.DocumentFilter(Of ShowInSwaggerAttributeFilter)()
                c.DocumentFilter(Of ChangeBasepathFilter)()
                c.OAuth2("oauth2").Flow("password").TokenUrl(mStrSwaggerTokenUrl)
            End Sub).
        EnableSwaggerUi(
            Sub(c)
                c.DocumentTitle(mStrSwaggerDocumentTitle)
                ' Mostrar Modelos: 1 shows the models section, -1 hides it
                c.DefaultModelsExpandDepth(mIntSwagModel)
            End Sub)
        ' Habilitar Usuario/Contraseña: the Swagger pages ask for a swagger user
        If mBolSwagAuth Then config.MessageHandlers.Add(New Security.SwaggerAuthorizationHandler())
    End Sub
End Module
