''' <summary>
''' Holds access and refresh tokens, token type, an integer expires_in, userName, and issued and
''' expires times as strings.
''' </summary>
Public Class JSON_Token_Response
    Public Property access_token As String
    Public Property refresh_token As String
    Public Property token_type As String
    Public Property expires_in As Integer
    Public Property userName As String
    Public Property issued As String
    Public Property expires As String
End Class
