Imports System.Web.Http
Imports System.Web.Http.Description
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.IO
Imports Swagger.Net.Annotations

Namespace Controllers

    'Swagger Help Response Messages
    <SwaggerResponse(HttpStatusCode.Unauthorized, "Ha sido negada esta solicitud por falta de autorizacion.")>
    <SwaggerResponse(HttpStatusCode.Forbidden, "No tiene permisos para esta solicitud.")>
    <SwaggerResponse(HttpStatusCode.BadRequest, "Error en solicitud.")>
    <SwaggerResponse(HttpStatusCode.InternalServerError, "Error de aplicacion interno.")>
    <AllowAnonymous>
    Public Class RappiController
        Inherits ApiController

        ''' <summary>
        ''' The constructor is parameterless, so Web API can create the controller without any
        ''' dependency setup.
        ''' </summary>
        Public Sub New()
        End Sub

        ' --------------------------------------------------
        ' POST: order
        <Route("order")>
        <ResponseType(GetType(Models.PostResponse))>
        <HttpPost>
        Public Async Function Post(<FromBody()> ByVal value As String) As Task(Of IHttpActionResult)

            ' This call runs before any header or body handling. When the JWT log file is missing,
            ' it returns without reading anything.
            Await ReadJWTLogFile()

            Dim mHeaders As System.Net.Http.Headers.HttpRequestHeaders = Me.Request.Headers
            Dim mStrSignature As String = String.Empty
            Dim mStrRequest As String, mStrResponse As String

            Try
                If mHeaders.Contains("Rappi-Signature") Then
                    ' Only the first value of the header is used. If the header is absent, the
                    ' signature stays empty and is logged that way.
                    mStrSignature = mHeaders.GetValues("Rappi-Signature").FirstOrDefault()
                End If
            Catch ex As Exception
                ' A failure while reading headers is only logged. The request still continues with
                ' an empty signature.
                WebApi_VarsSubsFunc.WriteActivityLog("Error sig - " + ex.Message, enumEventLogEntryType.ErrorEventType)
            End Try
            ' Serializing a plain string gives a quoted, escaped JSON string literal. A Nothing
            ' body serializes to null.
            mStrRequest = Newtonsoft.Json.JsonConvert.SerializeObject(value)
            ' Visual Basic treats Nothing as an empty string here, so a missing body gives the
            ' description "Tienda prendida ".
            mStrResponse = Newtonsoft.Json.JsonConvert.SerializeObject(New Models.Rappi_NEW_ORDER_Response With {.status = "OK", .description = "Tienda prendida " + value})
            ' The signature, the received body and the exact response text are written together as
            ' one information entry.
            WebApi_VarsSubsFunc.WriteActivityLog(vbNewLine + "Rappi-Signature: " + mStrSignature + vbNewLine _
                + "Recibido: " + mStrRequest + vbNewLine + "Respuesta Enviada: " + mStrResponse + vbNewLine, enumEventLogEntryType.InformationEvent)
            ' The response is built by hand so that the body is exactly the serialized string
            ' already logged, sent as UTF-8 application/json with status 200.
            Dim resp = Me.Request.CreateResponse(HttpStatusCode.OK)
            resp.Content = New StringContent(mStrResponse, System.Text.Encoding.UTF8, "application/json")

            Return ResponseMessage(resp)

        End Function

        ''' <summary>
        ''' When the file exists, it is read to the end asynchronously and the content is discarded.
        ''' Any I/O exception goes to the awaiting caller.
        ''' </summary>
        Public Shared Async Function ReadJWTLogFile() As Task
            If File.Exists(WebApi_VarsSubsFunc.mStrJWTLogFile) Then
                Using reader As StreamReader = New StreamReader(WebApi_VarsSubsFunc.mStrJWTLogFile)
                    Await reader.ReadToEndAsync()
                End Using
            End If
        End Function


    End Class
End Namespace
