''' <summary>
''' Holds userid, user, passHash, email, role and roleId, plus a string valid, a Boolean status and
''' a message.
''' </summary>
Public Class User_Data
    Public Property userid As Integer
    Public Property user As String
    Public Property passHash As String
    Public Property email As String
    Public Property role As String
    Public Property roleId As Integer
    Public Property valid As String
    Public Property status As Boolean
    Public Property msg As String
End Class
