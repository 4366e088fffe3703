''' <summary>
''' Holds an error string and a message; the brackets let the keyword Error serve as a property
''' name.
''' </summary>
Public Class JSON_Token_ResponseError
    Public Property [error] As String
    Public Property msg As String

End Class
