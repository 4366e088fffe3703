Namespace Models
    ' ***********************************************************************
    '  LosApiDemos.vb
    ' ***********************************************************************

    Public Class Rappi_NEW_ORDER_Response
        ''' <summary>
        ''' Json.NET writes these lowercase names unchanged, giving {"status":…,"description":…} in
        ''' the order response.
        ''' </summary>
        Public Property status As String
        Public Property description As String
    End Class

    Public Class Rappi_POSTData
        Public Property store_id As Integer
    End Class

    Public Class GetResponse
        Public Property Numero As Integer
        Public Property Nombre As String
        Public Property Mensaje As String
        Public Property Sort As String
    End Class

    ''' <summary>
    ''' The Post action names this type in its ResponseType attribute, so Swagger documents this
    ''' shape for the order endpoint.
    ''' </summary>
    Public Class PostResponse
        Public Property Numero As Integer
        Public Property Nombre As String
        Public Property Mensaje As String
    End Class

    ''' <summary>
    ''' Numero and Nombre are plain value and text fields. An omitted Numero deserializes to 0.
    ''' </summary>
    Public Class PostData
        Public Property Numero As Integer
        Public Property Nombre As String
    End Class

    Public Class PutData
        Public Property Nombre As String
    End Class

End Namespace
