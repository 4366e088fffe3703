''' <summary>
''' Holds two strings, a message and data, with no logic.
''' </summary>
Public Class JSON_Token_ResponseTest
    Public Property msg As String
    Public Property data As String
End Class
