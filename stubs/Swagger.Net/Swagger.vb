' Stand-in for Swagger-Net (not served by the registry): only the members that the Web API's
' Swagger filters and controllers use.
Imports System.Net
Imports System.Web.Http.Description

Namespace Swagger.Net

    Public Class SwaggerDocument
        Public basePath As String
        Public paths As IDictionary(Of String, PathItem) = New Dictionary(Of String, PathItem)
    End Class

    Public Class PathItem
    End Class

    Public Class SchemaRegistry
    End Class

    Public Interface IDocumentFilter
        Sub Apply(swaggerDoc As SwaggerDocument, schemaRegistry As SchemaRegistry, apiExplorer As IApiExplorer)
    End Interface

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

        Public Sub New(statusCode As HttpStatusCode, description As String)
            Me.StatusCode = CInt(statusCode)
            Me.Description = description
        End Sub

        Public ReadOnly Property StatusCode As Integer
        Public ReadOnly Property Description As String
    End Class

End Namespace
