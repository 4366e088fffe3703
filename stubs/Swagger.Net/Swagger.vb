' Stand-in for Swagger-Net (not served by the registry): only the members that the Web API's
' SwaggerConfig, Swagger filters and controllers use. EnableSwagger answers swagger/docs/{apiVersion}
' with a Swagger 2.0 document built from the ApiExplorer (no model schemas); EnableSwaggerUi answers
' swagger/ui/index with a plain page that carries swagger-ui's start-up settings (swagger-ui itself,
' a renderer, is not here).
Imports System.Net
Imports System.Net.Http
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Web.Http
Imports System.Web.Http.Description
Imports Newtonsoft.Json
Imports Swagger.Net.Annotations

Namespace Swagger.Net

    Public Class SwaggerDocument
        Public swagger As String = "2.0"
        Public info As Info
        Public host As String
        Public basePath As String
        Public schemes As String()
        Public paths As IDictionary(Of String, PathItem) = New Dictionary(Of String, PathItem)
        Public securityDefinitions As IDictionary(Of String, SecurityScheme)
    End Class

    Public Class Info
        Public version As String
        Public title As String
        Public description As String
        Public termsOfService As String
        Public contact As Contact
    End Class

    Public Class Contact
        Public name As String
        Public url As String
        Public email As String
    End Class

    ''' <summary>The operations of one path, by lower-case HTTP method.</summary>
    Public Class PathItem
        Inherits Dictionary(Of String, Operation)
    End Class

    Public Class Operation
        Public responses As IDictionary(Of String, Response) = New Dictionary(Of String, Response)
    End Class

    Public Class Response
        Public description As String
    End Class

    Public Class SecurityScheme
        Public type As String
        Public flow As String
        Public tokenUrl As String
    End Class

    Public Class SchemaRegistry
    End Class

    Public Interface IDocumentFilter
        Sub Apply(swaggerDoc As SwaggerDocument, schemaRegistry As SchemaRegistry, apiExplorer As IApiExplorer)
    End Interface

    Public Class SwaggerDocsConfig
        Friend version As String
        Friend info As Info
        ''' <summary>
        ''' The library's default root URL also carries the application's virtual path. This default
        ''' gives only scheme, host and port, so basePath always comes out as "/".
        ''' </summary>
        Friend rootUrlResolver As Func(Of HttpRequestMessage, String) = Function(req) req.RequestUri.GetLeftPart(UriPartial.Authority)
        Friend ReadOnly documentFilters As New List(Of IDocumentFilter)
        Friend securityDefinitions As IDictionary(Of String, SecurityScheme)

        Public Function SingleApiVersion(version As String, title As String) As InfoBuilder
            Me.version = version
            info = New Info With {.version = version, .title = title}
            Return New InfoBuilder(info)
        End Function

        Public Sub RootUrl(rootUrlResolver As Func(Of HttpRequestMessage, String))
            Me.rootUrlResolver = rootUrlResolver
        End Sub

        Public Sub DocumentFilter(Of T As {IDocumentFilter, New})()
            ' One filter instance is made here and reused for every document, whereas the library
            ' keeps a factory and builds a new filter each time.
            documentFilters.Add(New T())
        End Sub

        Public Function OAuth2(name As String) As OAuth2SchemeBuilder
            Dim scheme As New SecurityScheme With {.type = "oauth2"}
            ' Each call replaces all security definitions, so only the last name remains; the
            ' library keeps one entry per name.
            securityDefinitions = New Dictionary(Of String, SecurityScheme) From {{name, scheme}}
            Return New OAuth2SchemeBuilder(scheme)
        End Function

        ''' <summary>
        ''' The document for this request: info, root URL and security, one operation per ApiExplorer
        ''' description with the responses of its SwaggerResponse attributes, then the document filters.
        ''' </summary>
        Friend Function GetSwagger(request As HttpRequestMessage, apiExplorer As IApiExplorer) As SwaggerDocument
            Dim root As New Uri(rootUrlResolver(request))
            Dim doc As New SwaggerDocument With {.info = info, .host = root.Authority, .basePath = root.AbsolutePath,
                .schemes = {root.Scheme}, .securityDefinitions = securityDefinitions}
            For Each api In apiExplorer.ApiDescriptions
                Dim key = "/" & api.RelativePathSansQueryString()
                If Not doc.paths.ContainsKey(key) Then doc.paths(key) = New PathItem
                Dim op As New Operation
                For Each attr In api.GetControllerAndActionAttributes(Of SwaggerResponseAttribute)()
                    op.responses(CStr(attr.StatusCode)) = New Response With {.description = attr.Description}
                Next
                doc.paths(key)(api.HttpMethod.Method.ToLowerInvariant()) = op
            Next
            For Each docFilter In documentFilters
                docFilter.Apply(doc, New SchemaRegistry, apiExplorer)
            Next
            Return doc
        End Function
    End Class

    Public Class InfoBuilder
        Private ReadOnly info As Info

        Public Sub New(info As Info)
            Me.info = info
        End Sub

        Public Function Description(text As String) As InfoBuilder
            info.description = text
            Return Me
        End Function

        Public Function TermsOfService(url As String) As InfoBuilder
            info.termsOfService = url
            Return Me
        End Function

        Public Function Contact(configure As Action(Of ContactBuilder)) As InfoBuilder
            info.contact = New Contact
            configure(New ContactBuilder(info.contact))
            Return Me
        End Function
    End Class

    Public Class ContactBuilder
        Private ReadOnly contact As Contact

        Public Sub New(contact As Contact)
            Me.contact = contact
        End Sub

        Public Function Name(text As String) As ContactBuilder
            contact.name = text
            Return Me
        End Function

        Public Function Email(text As String) As ContactBuilder
            contact.email = text
            Return Me
        End Function

        Public Function Url(text As String) As ContactBuilder
            contact.url = text
            Return Me
        End Function
    End Class

    Public Class OAuth2SchemeBuilder
        Private ReadOnly scheme As SecurityScheme

        Public Sub New(scheme As SecurityScheme)
            Me.scheme = scheme
        End Sub

        Public Function Flow(name As String) As OAuth2SchemeBuilder
            scheme.flow = name
            Return Me
        End Function

        Public Function TokenUrl(url As String) As OAuth2SchemeBuilder
            scheme.tokenUrl = url
            Return Me
        End Function
    End Class

    Public Class SwaggerUiConfig
        Friend title As String = "Swagger UI"
        Friend modelsDepth As Integer = 1

        Public Sub DocumentTitle(title As String)
            Me.title = title
        End Sub

        ''' <summary>swagger-ui's defaultModelsExpandDepth: -1 hides the models section.</summary>
        Public Sub DefaultModelsExpandDepth(depth As Integer)
            modelsDepth = depth
        End Sub
    End Class

    Public Class SwaggerEnabledConfiguration
        Private ReadOnly config As HttpConfiguration
        Private ReadOnly docs As SwaggerDocsConfig

        Public Sub New(config As HttpConfiguration, docs As SwaggerDocsConfig)
            Me.config = config
            Me.docs = docs
        End Sub

        Public Sub EnableSwaggerUi(configure As Action(Of SwaggerUiConfig))
            Dim ui As New SwaggerUiConfig
            configure(ui)
            ' Only the exact path swagger/ui/index is routed. The library maps
            ' swagger/ui/{*assetPath} and serves the UI's files under it.
            config.Routes.MapHttpRoute("swagger_ui", "swagger/ui/index", Nothing, Nothing, New SwaggerUiHandler(docs, ui))
        End Sub
    End Class

    Public Module HttpConfigurationExtensions
        <System.Runtime.CompilerServices.Extension>
        Public Function EnableSwagger(config As HttpConfiguration, configure As Action(Of SwaggerDocsConfig)) As SwaggerEnabledConfiguration
            Dim docs As New SwaggerDocsConfig
            configure(docs)
            config.Routes.MapHttpRoute("swagger_docs", "swagger/docs/{apiVersion}", Nothing, Nothing, New SwaggerDocsHandler(docs))
            Return New SwaggerEnabledConfiguration(config, docs)
        End Function
    End Module

    Friend Class SwaggerDocsHandler
        Inherits HttpMessageHandler
        Private ReadOnly docs As SwaggerDocsConfig

        Public Sub New(docs As SwaggerDocsConfig)
            Me.docs = docs
        End Sub

        Protected Overrides Function SendAsync(request As HttpRequestMessage, cancellationToken As CancellationToken) As Task(Of HttpResponseMessage)
            If CStr(request.GetRouteData().Values("apiVersion")) <> docs.version Then
                Return Task.FromResult(New HttpResponseMessage(HttpStatusCode.NotFound))
            End If
            Dim json = JsonConvert.SerializeObject(docs.GetSwagger(request, request.GetConfiguration().Services.GetApiExplorer()),
                                                   New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})
            Return Task.FromResult(New HttpResponseMessage With {.Content = New StringContent(json, Text.Encoding.UTF8, "application/json")})
        End Function
    End Class

    Friend Class SwaggerUiHandler
        Inherits HttpMessageHandler
        Private ReadOnly docs As SwaggerDocsConfig
        Private ReadOnly ui As SwaggerUiConfig

        Public Sub New(docs As SwaggerDocsConfig, ui As SwaggerUiConfig)
            Me.docs = docs
            Me.ui = ui
        End Sub

        Protected Overrides Function SendAsync(request As HttpRequestMessage, cancellationToken As CancellationToken) As Task(Of HttpResponseMessage)
            Dim url = docs.rootUrlResolver(request).TrimEnd("/"c) & "/swagger/docs/" & docs.version
            Dim settings = JsonConvert.SerializeObject(New With {url, .dom_id = "#swagger-ui", .defaultModelsExpandDepth = ui.modelsDepth},
                                                       New JsonSerializerSettings With {.StringEscapeHandling = StringEscapeHandling.EscapeHtml})
            Dim html = "<!DOCTYPE html><html><head><meta charset=""utf-8""><title>" & WebUtility.HtmlEncode(ui.title) & "</title></head><body>" &
                "<h1>" & WebUtility.HtmlEncode(ui.title) & "</h1><p><a href=""" & WebUtility.HtmlEncode(url) & """>" & WebUtility.HtmlEncode(url) & "</a></p>" &
                "<div id=""swagger-ui""></div><script>var swaggerUiConfig = " & settings & ";</script></body></html>"
            Return Task.FromResult(New HttpResponseMessage With {.Content = New StringContent(html, Text.Encoding.UTF8, "text/html")})
        End Function
    End Class

    Public Module ApiDescriptionExtensions
        ''' <summary>
        ''' The attributes of type T on the action and on its controller.
        ''' </summary>
        <System.Runtime.CompilerServices.Extension>
        Public Function GetControllerAndActionAttributes(Of T As Class)(apiDesc As ApiDescription) As IEnumerable(Of T)
            Dim controllerAttributes = apiDesc.ActionDescriptor.ControllerDescriptor.GetCustomAttributes(Of T)()
            Dim actionAttributes = apiDesc.ActionDescriptor.GetCustomAttributes(Of T)()
            Return controllerAttributes.Concat(actionAttributes)
        End Function

        <System.Runtime.CompilerServices.Extension>
        Public Function RelativePathSansQueryString(apiDesc As ApiDescription) As String
            Return apiDesc.RelativePath.Split("?"c)(0)
        End Function
    End Module

End Namespace

Namespace Swagger.Net.Annotations

    <AttributeUsage(AttributeTargets.Class Or AttributeTargets.Method, AllowMultiple:=True)>
    Public Class SwaggerResponseAttribute
        Inherits Attribute

        ''' <summary>
        ''' The library's constructor also takes an optional response Type and makes the description
        ''' optional. Here the description must be given and no type is kept.
        ''' </summary>
        Public Sub New(statusCode As HttpStatusCode, description As String)
            Me.StatusCode = CInt(statusCode)
            Me.Description = description
        End Sub

        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property Description As String
    End Class

End Namespace
