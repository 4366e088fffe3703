Imports System.Web.Http
Imports System.Web.Http.Owin

Public Module WebApiConfig
    ''' <summary>
    ''' A failed JWT parameter read stops startup with an exception, so no routes are ever
    ''' registered.
    ''' </summary>
    Public Sub Register(ByVal config As HttpConfiguration)
        ' Web API configuration and services
        WebApi_VarsSubsFunc.mBolOwinWebApi = False
        If Not ReadJWTParameters() Then
            Throw New Exception("An exception has occurred. JWT_Parameters.json Error!!")
        End If
        ' Web API routes

        config.SuppressDefaultHostAuthentication()
        ' Host authentication is suppressed first, so only Bearer tokens authenticate requests.
        config.Filters.Add(New HostAuthenticationFilter("Bearer"))

        ' Attribute routes such as "order" are mapped before the conventional "{controller}/{id}"
        ' route, which has no "api" prefix.
        config.MapHttpAttributeRoutes()
        config.Routes.MapHttpRoute(
            name:="DefaultApi",
            routeTemplate:="{controller}/{id}",
            defaults:=New With {.id = RouteParameter.Optional}
        )
    End Sub
End Module
