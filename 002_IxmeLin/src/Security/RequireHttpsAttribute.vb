Imports System
Imports System.Web.Http
Imports System.Web.Http.Filters
Imports System.Web.Http.Controllers
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers


Namespace Security
    Public Class RequireHttpsAttribute
        Inherits System.Web.Http.Filters.AuthorizationFilterAttribute

        Public Overrides Sub OnAuthorization(actionContext As HttpActionContext)
            ' Uri reports its scheme in lower case, so this ordinal comparison with "https"
            ' matches any HTTPS request; anything else gets a 403 with a plain-text body, and
            ' setting Response stops the action from running.
            If Not String.Equals(actionContext.Request.RequestUri.Scheme, Uri.UriSchemeHttps) Then
                actionContext.Response = New HttpResponseMessage(HttpStatusCode.Forbidden) With {
                    .ReasonPhrase = "HTTPS Required for this call",
                    .Content = New StringContent("HTTPS Required for this call")
                }
            Else
                ' Only HTTPS requests reach the base authorization logic.
                MyBase.OnAuthorization(actionContext)
            End If
        End Sub


    End Class

    Public Class HttpsValidator
        Inherits System.Web.Http.Filters.AuthorizationFilterAttribute

        ''' <summary>
        ''' Unlike RequireHttpsAttribute, this filter never calls the base implementation, and when
        ''' the context or request is Nothing it leaves Response unset so the request continues.
        ''' </summary>
        Public Overrides Sub OnAuthorization(actionContext As HttpActionContext)

            If actionContext IsNot Nothing AndAlso
                actionContext.Request IsNot Nothing Then

                If Not actionContext.Request.RequestUri.Scheme.Equals(Uri.UriSchemeHttps) Then

                    ' Filters are read from both the controller and the action, so the check
                    ' covers the attribute at either level.
                    Dim ControllerFilters = actionContext.ControllerContext.ControllerDescriptor.GetFilters()
                    Dim ActionFilters = actionContext.ActionDescriptor.GetFilters()

                    If (ControllerFilters IsNot Nothing AndAlso ControllerFilters.Select(Function(t) t.GetType() = GetType(HttpsValidator)).Count() > 0) OrElse
                            (ActionFilters IsNot Nothing AndAlso ActionFilters.Select(Function(t) t.GetType() = GetType(HttpsValidator)).Count() > 0) Then

                        Dim oItm = New With {.Message = "HTTPS Required for this call."}

                        ' The anonymous object is serialized through the request's content
                        ' negotiation into a JSON body such as {"Message":"HTTPS Required for this
                        ' call."}, sent with status 403 and media type text/json.
                        actionContext.Response = actionContext.Request.CreateResponse(System.Net.HttpStatusCode.Forbidden, oItm, New MediaTypeHeaderValue("text/json"))

                    End If

                End If
            End If

        End Sub

    End Class

End Namespace
