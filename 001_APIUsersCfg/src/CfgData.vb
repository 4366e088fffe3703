''' <summary>
''' Holds configuration values as plain settable properties, with no logic or checks of its own.
''' </summary>
Public Class CfgData
    Public Property Path As String
    Public Property DBFile As String
    Public Property Password As String
    Public Property Roles As List(Of String)
    Public Property LastRun As Date
    Public Property LastUser As String
End Class
