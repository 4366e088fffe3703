Imports System.Collections.Generic

''' <summary>
''' The attribute is allowed only on methods.
''' </summary>
<System.AttributeUsage(AttributeTargets.Method)>
Public Class SwaggerConsumesAttribute
    Inherits System.Attribute

    ''' <summary>
    ''' This field holds the caller's array exactly as it was passed in.
    ''' </summary>
    Private _ContentTypes As IEnumerable(Of String)

    ''' <summary>
    ''' With no arguments, ParamArray supplies an empty array. Passing Nothing explicitly leaves the
    ''' field Nothing.
    ''' </summary>
    Public Sub New(ParamArray contentTypes As String())
        Me._ContentTypes = contentTypes
    End Sub

    Public ReadOnly Property ContentTypes() As IEnumerable(Of String)
        Get
            Return Me._ContentTypes
        End Get
    End Property

End Class
