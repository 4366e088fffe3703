''' <summary>
''' Plain properties with no logic: jti, username, role, email, iss and aud are strings, userid and
''' roleId are Int32, and nbf, iat and exp are held both as Double and as string *_date fields.
''' </summary>
Public Class Token_Extracted_Data
    Public Property jti As String
    Public Property userid As Int32

    Public Property username As String
    Public Property role As String
    Public Property roleId As Int32

    Public Property email As String
    Public Property nbf As Double
    Public Property iat As Double
    Public Property exp As Double
    Public Property iss As String
    Public Property aud As String
    Public Property nbf_date As String
    Public Property iat_date As String
    Public Property exp_date As String
End Class
