''' <summary>
''' Bundles string settings (SQL server, SQLite password, secret key, issuer, audience) and an
''' integer expiry in minutes.
''' </summary>
Public Class JWT_Data
    Public Property JWT_SQL_SERVER As String
    Public Property JWT_SQLITE_PASSWORD As String
    Public Property JWT_SECRET_KEY As String
    Public Property JWT_ISSUER_TOKEN As String
    Public Property JWT_AUDIENCE_TOKEN As String
    Public Property JWT_EXPIRE_MINUTES As Integer
End Class
