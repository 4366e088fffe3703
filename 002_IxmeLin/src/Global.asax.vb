''' <summary>
''' Runs WebApiConfig.Register and then SwaggerConfig.Register inside one
''' GlobalConfiguration.Configure call when the application starts.
''' </summary>
Public Class WebApiApplication
    Inherits System.Web.HttpApplication

    Protected Sub Application_Start()
        GlobalConfiguration.Configure(Sub(config)
                                          WebApiConfig.Register(config)
                                          SwaggerConfig.Register(config)
                                      End Sub)
    End Sub
End Class
