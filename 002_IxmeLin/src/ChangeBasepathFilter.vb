Imports System.Collections.Generic
Imports System.Linq
Imports System.Web.Http.Description
Imports Swagger.Net

''' <summary>
''' Moves the Swagger document's base path to "/myapi" and strips that prefix from every path key,
''' so that paths are listed relative to the new base.
''' </summary>
Public Class ChangeBasepathFilter
    Implements IDocumentFilter

    Public Sub Apply(swaggerDoc As SwaggerDocument, schemaRegistry As SchemaRegistry, apiExplorer As IApiExplorer) Implements IDocumentFilter.Apply

        swaggerDoc.basePath = "/myapi"
        ' The keys are copied to a list first, because removing and re-adding entries while
        ' looping over the live dictionary would throw.
        Dim paths = swaggerDoc.paths.ToList()

        For Each path In paths
            swaggerDoc.paths.Remove(path.Key)
            ' Replace removes every occurrence of "/myapi" in the key, wherever it appears. For
            ' example, "/myapi/order" becomes "/order".
            swaggerDoc.paths.Add(path.Key.Replace(swaggerDoc.basePath, String.Empty), path.Value)
        Next

    End Sub

End Class
