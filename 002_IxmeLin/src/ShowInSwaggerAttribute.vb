''' <summary>
''' A marker attribute with no members or usage restrictions.
''' </summary>
Public Class ShowInSwaggerAttribute
    Inherits Attribute


End Class
