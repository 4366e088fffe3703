Imports System.Collections.Generic
Imports System.Linq
Imports System.Web.Http.Description
Imports Swagger.Net

Public Class ShowInSwaggerAttributeFilter
    Implements IDocumentFilter

    Public Sub Apply(swaggerDoc As SwaggerDocument, schemaRegistry As SchemaRegistry, apiExplorer As IApiExplorer) Implements IDocumentFilter.Apply

        'Find all descriptions where any controller or action is marked with our [ShowInSwagger] attribute
        Dim apis = apiExplorer.ApiDescriptions.Where(
                Function(a) a.GetControllerAndActionAttributes(Of ShowInSwaggerAttribute)().Any()
                )

        'Back up initial paths and rebuild a new 'blank' dictionary
        Dim originalPaths = New Dictionary(Of String, PathItem)(swaggerDoc.paths)
        swaggerDoc.paths.Clear()

        'Add in only those paths that have been marked with our attribute
        For Each api In apis

            Dim key = "/" + api.RelativePathSansQueryString()

            If originalPaths.Any(Function(p) p.Key = key) Then
                Dim kvp = originalPaths.FirstOrDefault(Function(p) p.Key = key)
                ' Actions that share a route share its path item, which is kept once.
                swaggerDoc.paths(kvp.Key) = kvp.Value
            End If

        Next api

    End Sub
End Class
