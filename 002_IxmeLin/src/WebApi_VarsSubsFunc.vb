Imports System.Data.SQLite
Imports System.IO
Imports System.Security.Cryptography
Imports Newtonsoft.Json

''' <summary>
''' Globals, paths, database, parameters and logs shared by the Web API and the admin tool.
''' </summary>
Public Module WebApi_VarsSubsFunc

    ' Paths: mPathWEBAPI ends with a separator; the admin tool replaces it with the API folder.
    Public mPathWEBAPI As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c) & Path.DirectorySeparatorChar
    Public CurrentDirApi As String
    Public mStrSQLiteDBFileName As String = "WebApi.db"
    ''' <summary>
    ''' Module fields initialise in declaration order, so the database path, connection string and
    ''' JSON path are built once from the starting mPathWEBAPI; e.g. "C:\api\" gives
    ''' "C:\api\Data\WebApi.db". Changing mPathWEBAPI later leaves them as they were unless they are
    ''' set again.
    ''' </summary>
    Public mStrSQLiteDBFile As String = mPathWEBAPI & "Data\" & mStrSQLiteDBFileName
    ''' <summary>
    ''' Every database method here opens its own short-lived connection with this string.
    ''' </summary>
    Public mStrSQLiteConnString As String = "Data Source=" & mStrSQLiteDBFile & ";Version=3;New=False;Compress=True;"
    Public mStrJWTParametersFile As String = mPathWEBAPI & "Cfg\JWT_Parameters.json"

    ' JWT parameters
    Public JWT_Parameters_Data As New JWT_Data
    ''' <summary>
    ''' These copies of JWT_Parameters_Data are filled only by ReadJWTParameters and stay Nothing or
    ''' 0 until it reads the file.
    ''' </summary>
    Public mStrSQLServer As String
    Public mStrDBPassword As String
    Public mStrSecretKey As String
    Public mStrIssuerURL As String
    Public mStrAudience As String
    Public mIntMinutes As Integer

    ' params row
    Public mBolDebugWebApi As Boolean
    Public mBolAuthUsers As Boolean
    Public mBolDebugLog As Boolean
    Public mBolSwagAuth As Boolean
    ''' <summary>
    ''' Starts at -1, the same as the params column default, so the models section stays hidden
    ''' until params row 1 says otherwise. ReadJWTParameters fills this whole group from that row.
    ''' </summary>
    Public mIntSwagModel As Integer = -1
    Public mStrSwaggerApiVersion As String
    Public mStrSwaggerContactEmail As String
    Public mStrSwaggerContactName As String
    Public mStrSwaggerContactURL As String
    Public mStrSwaggerDescription As String
    Public mStrSwaggerDocumentTitle As String
    Public mStrSwaggerTermsOfServiceUrl As String
    Public mStrSwaggerTitle As String
    Public mStrSwaggerTokenUrl As String

    ' Web API state
    Public mBolOwinWebApi As Boolean
    Public mStrBasePath As String = String.Empty
    Public mStrTokenUserName As String = String.Empty
    Public mBolAuthorizationOverride As Boolean
    Public mIpaddr As String

    ' Logs
    Public Enum enumEventLogEntryType
        ''' <summary>
        ''' WriteActivityLog matches only ErrorEventType, DebugEvent and AuthEvent by value;
        ''' InformationEvent and any other value go to Weblogger.Info.
        ''' </summary>
        InformationEvent = 1
        ErrorEventType = 2
        DebugEvent = 3
        AuthEvent = 9
    End Enum

    ''' <summary>
    ''' While a logger is Nothing, WriteActivityLog drops its messages without an error, through the
    ''' ?. calls.
    ''' </summary>
    Public Weblogger As log4net.ILog
    Public WebloggerUpload As log4net.ILog
    Public WebloggerAuth As log4net.ILog
    Public RestLogger As log4net.ILog
    Public mPathAppDocs As String = mPathWEBAPI
    Public mStrLogSuffix As String = String.Empty
    ''' <summary>
    ''' Built at start-up while mStrLogSuffix is still empty, giving "...Logs\WebApi_REST.log".
    ''' Setting the suffix afterwards does not change this path.
    ''' </summary>
    Public mStrJWTLogFile As String = mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & "_REST.log"

    ''' <summary>
    ''' AuthEvent goes to the separate auth logger at Info level; errors and debug messages go to
    ''' Weblogger at their own levels.
    ''' </summary>
    Public Sub WriteActivityLog(strMessage As String, type As enumEventLogEntryType)
        Select Case type
            Case enumEventLogEntryType.ErrorEventType
                Weblogger?.Error(strMessage)
            Case enumEventLogEntryType.DebugEvent
                Weblogger?.Debug(strMessage)
            Case enumEventLogEntryType.AuthEvent
                WebloggerAuth?.Info(strMessage)
            Case Else
                Weblogger?.Info(strMessage)
        End Select
    End Sub

    ''' <summary>
    ''' Creates the database file and its tables when missing, and the params row id 1. The
    ''' column order of users, swagger and params is read by position elsewhere.
    ''' </summary>
    Public Sub Create_db(bolNew As Boolean)
        ' The folder must exist before the connection opens; CreateDirectory does nothing when it
        ' is already there.
        Directory.CreateDirectory(Path.GetDirectoryName(mStrSQLiteDBFile))
        Using conn As New SQLiteConnection(mStrSQLiteConnString)
            conn.Open()
            Using cmd As New SQLiteCommand(conn)
                ' Every statement uses IF NOT EXISTS or OR IGNORE, so running this again leaves
                ' existing tables and rows as they were, including an edited params row 1. A new
                ' params row gets the column defaults: Swagger auth off, models hidden with -1,
                ' debug off.
                cmd.CommandText = "
CREATE TABLE IF NOT EXISTS users (id INTEGER PRIMARY KEY AUTOINCREMENT, username TEXT, name TEXT, password TEXT, email TEXT,
    role TEXT, status INTEGER DEFAULT 1, lastaccess DATETIME DEFAULT CURRENT_TIMESTAMP, laststatus TEXT DEFAULT '', lastipaddr TEXT DEFAULT '', roleid INTEGER);
CREATE TABLE IF NOT EXISTS swagger (id INTEGER PRIMARY KEY AUTOINCREMENT, username TEXT, password TEXT, status TEXT DEFAULT '1',
    lastaccess DATETIME DEFAULT CURRENT_TIMESTAMP, laststatus TEXT DEFAULT '', lastipaddr TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS params (id INTEGER PRIMARY KEY, swagAuth INTEGER DEFAULT 0, swagModel INTEGER DEFAULT -1,
    debug INTEGER DEFAULT 0, userAuth INTEGER DEFAULT 0, debugLog INTEGER DEFAULT 0,
    SwaggerApiVersion TEXT DEFAULT '', SwaggerContactEmail TEXT DEFAULT '', SwaggerContactName TEXT DEFAULT '',
    SwaggerContactURL TEXT DEFAULT '', SwaggerDescription TEXT DEFAULT '', SwaggerDocumentTitle TEXT DEFAULT '',
    SwaggerTermsOfServiceUrl TEXT DEFAULT '', SwaggerTitle TEXT DEFAULT '', SwaggerTokenUrl TEXT DEFAULT '');
CREATE TABLE IF NOT EXISTS tokens (id INTEGER PRIMARY KEY AUTOINCREMENT, userid INTEGER, ipaddr TEXT, refresh_token TEXT,
    status INTEGER DEFAULT 1, date DATETIME DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE IF NOT EXISTS validations (id INTEGER PRIMARY KEY AUTOINCREMENT, userid INTEGER, username TEXT, role TEXT,
    roleId INTEGER, email TEXT, ipaddr TEXT, status INTEGER, statusMsg TEXT, requestUri TEXT, method TEXT,
    date DATETIME DEFAULT CURRENT_TIMESTAMP, nbf INTEGER, iat INTEGER, exp INTEGER, nbf_date DATETIME, iat_date DATETIME,
    exp_date DATETIME, iss TEXT, aud TEXT, jti TEXT, token TEXT);
CREATE TABLE IF NOT EXISTS cardex_swagger (id INTEGER PRIMARY KEY AUTOINCREMENT, username TEXT, ipaddr TEXT, status INTEGER,
    statusMsg TEXT, requestUri TEXT, date DATETIME DEFAULT CURRENT_TIMESTAMP);
INSERT OR IGNORE INTO params (id) VALUES (@id);"
                ' Row 1 is the single settings row that ReadJWTParameters and GetDebugVar read.
                cmd.Parameters.AddWithValue("@id", 1)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Doubles each single quote for use inside a quoted SQL literal, e.g. O'Brien becomes
    ''' O''Brien. A Nothing argument throws.
    ''' </summary>
    Public Function PrepMySQLString(str As String) As String
        Return str.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Gives "" for a database NULL and the value's ToString otherwise, so callers can compare text
    ''' without a DBNull check.
    ''' </summary>
    Public Function ReadNullAsEmptyString(reader As IDataRecord, column As String) As String
        If IsDBNull(reader(column)) Then Return String.Empty
        Return reader(column).ToString
    End Function

    ''' <summary>
    ''' Returns 2 × count upper-case hex characters without dashes, e.g. count 4 gives 8 characters;
    ''' count 0 gives "".
    ''' </summary>
    Public Function GenerateRandomBytesToHex(count As Integer) As String
        Dim bytes(count - 1) As Byte
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(bytes)
        End Using
        Return BitConverter.ToString(bytes).Replace("-", "")
    End Function

    ''' <summary>
    ''' Reads the JWT parameters file and the params row. False when the file can't be read.
    ''' </summary>
    Public Function ReadJWTParameters() As Boolean
        ' The file read and the params read are separate. The database is read even when the file
        ' fails, and the result only says whether the file was read.
        Dim bolRead As Boolean = False
        Try
            Dim data = JsonConvert.DeserializeObject(Of JWT_Data)(File.ReadAllText(mStrJWTParametersFile))
            ' A file holding just null deserialises to Nothing; the previous JWT values stay and
            ' the function returns False.
            If data IsNot Nothing Then
                JWT_Parameters_Data = data
                mStrSQLServer = JWT_Parameters_Data.JWT_SQL_SERVER
                mStrDBPassword = JWT_Parameters_Data.JWT_SQLITE_PASSWORD
                mStrSecretKey = JWT_Parameters_Data.JWT_SECRET_KEY
                mStrIssuerURL = JWT_Parameters_Data.JWT_ISSUER_TOKEN
                mStrAudience = JWT_Parameters_Data.JWT_AUDIENCE_TOKEN
                mIntMinutes = JWT_Parameters_Data.JWT_EXPIRE_MINUTES
                bolRead = True
            End If
        Catch ex As Exception
            WriteActivityLog("JWT_Parameters.json -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
        End Try

        Try
            ' Without the database file, the params globals keep their current values.
            If File.Exists(mStrSQLiteDBFile) Then
                Using conn As New SQLiteConnection(mStrSQLiteConnString)
                    conn.Open()
                    Using cmd As New SQLiteCommand("SELECT * FROM params WHERE id = @id", conn)
                        cmd.Parameters.AddWithValue("@id", 1)
                        Using r As SQLiteDataReader = cmd.ExecuteReader()
                            If r.Read() Then
                                ' An integer column gives False for 0 and True for any other
                                ' value. A NULL makes CBool throw, which is caught below: fields
                                ' assigned before the bad column keep their new values, and later
                                ' ones keep their old ones.
                                mBolSwagAuth = CBool(r("swagAuth"))
                                ' Goes through SwaggerConfig to swagger-ui's models depth, where
                                ' -1 hides the models.
                                mIntSwagModel = CInt(r("swagModel"))
                                mBolDebugWebApi = CBool(r("debug"))
                                mBolAuthUsers = CBool(r("userAuth"))
                                mBolDebugLog = CBool(r("debugLog"))
                                mStrSwaggerApiVersion = ReadNullAsEmptyString(r, "SwaggerApiVersion")
                                mStrSwaggerContactEmail = ReadNullAsEmptyString(r, "SwaggerContactEmail")
                                mStrSwaggerContactName = ReadNullAsEmptyString(r, "SwaggerContactName")
                                mStrSwaggerContactURL = ReadNullAsEmptyString(r, "SwaggerContactURL")
                                mStrSwaggerDescription = ReadNullAsEmptyString(r, "SwaggerDescription")
                                mStrSwaggerDocumentTitle = ReadNullAsEmptyString(r, "SwaggerDocumentTitle")
                                mStrSwaggerTermsOfServiceUrl = ReadNullAsEmptyString(r, "SwaggerTermsOfServiceUrl")
                                mStrSwaggerTitle = ReadNullAsEmptyString(r, "SwaggerTitle")
                                mStrSwaggerTokenUrl = ReadNullAsEmptyString(r, "SwaggerTokenUrl")
                            End If
                        End Using
                    End Using
                End Using
            End If
        Catch ex As Exception
            WriteActivityLog("params -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
        End Try
        Return bolRead
    End Function

    ''' <summary>
    ''' Debug mode (params.debug), read from the database on every call.
    ''' </summary>
    Public Function GetDebugVar() As Boolean
        ' On any error this logs and returns the value read last time, which starts as False. With
        ' no params row, ExecuteScalar gives Nothing, which CBool turns into False.
        Try
            Using conn As New SQLiteConnection(mStrSQLiteConnString)
                conn.Open()
                Using cmd As New SQLiteCommand("SELECT debug FROM params WHERE id = @id", conn)
                    cmd.Parameters.AddWithValue("@id", 1)
                    mBolDebugWebApi = CBool(cmd.ExecuteScalar())
                End Using
            End Using
        Catch ex As Exception
            WriteActivityLog("GetDebugVar -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
        End Try
        Return mBolDebugWebApi
    End Function

    ''' <summary>
    ''' The users row of that name; status False with msg when the query fails.
    ''' </summary>
    Public Function QueryUserData(strUser As String, intType As Integer) As User_Data
        ' The name match ignores case by lowering both sides. A status of True only means the
        ' query ran. A missing user still gives True, with the fields as a new User_Data has them.
        ' If several rows match, only the first is used.
        Dim result As New User_Data
        Try
            Using conn As New SQLiteConnection(mStrSQLiteConnString)
                conn.Open()
                Using cmd As New SQLiteCommand("SELECT id, username, password, email, role, roleid, status FROM users WHERE lower(username) = @username", conn)
                    ' Nothing is looked up as "".
                    cmd.Parameters.AddWithValue("@username", If(strUser, String.Empty).ToLower)
                    Using r As SQLiteDataReader = cmd.ExecuteReader()
                        If r.Read() Then
                            result.userid = CInt(r("id"))
                            result.user = ReadNullAsEmptyString(r, "username")
                            result.passHash = ReadNullAsEmptyString(r, "password")
                            result.email = ReadNullAsEmptyString(r, "email")
                            result.role = ReadNullAsEmptyString(r, "role")
                            ' A NULL roleid becomes 0.
                            result.roleId = If(IsDBNull(r("roleid")), 0, CInt(r("roleid")))
                            ' valid carries the status column as text, e.g. "1".
                            result.valid = ReadNullAsEmptyString(r, "status")
                        End If
                    End Using
                End Using
            End Using
            result.status = True
        Catch ex As Exception
            result.status = False
            result.msg = ex.Message
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Writes one validations row for the call, with the claims of the token where it has them.
    ''' </summary>
    Public Sub AddCardexTokens(strRequestUri As String, strMethod As String, intStatus As Integer, strStatus As String, strIp As String, strToken As String)
        ' The token's signature is not checked here; the payload is only decoded so that its
        ' claims can be stored with the row.
        Dim data As New Token_Extracted_Data
        Try
            ' A Nothing token, or one without exactly three dot-separated parts, writes a row with
            ' empty claims.
            Dim parts = If(strToken, String.Empty).Split("."c)
            If parts.Length = 3 Then
                ' Converts Base64url to Base64: '-' and '_' become '+' and '/', then '=' pads to a
                ' multiple of four. For example, length 22 gives (4 - 2) Mod 4 = 2 pad characters,
                ' and length 24 gives (4 - 0) Mod 4 = 0.
                Dim payload = parts(1).Replace("-"c, "+"c).Replace("_"c, "/"c)
                payload = payload.PadRight(payload.Length + (4 - payload.Length Mod 4) Mod 4, "="c)
                data = JsonConvert.DeserializeObject(Of Token_Extracted_Data)(Text.Encoding.UTF8.GetString(Convert.FromBase64String(payload)))
                ' A claim that is 0 or absent keeps its date unset; positive values are Unix
                ' seconds, converted to UTC text.
                If data.nbf > 0 Then data.nbf_date = UnixToDate(data.nbf)
                If data.iat > 0 Then data.iat_date = UnixToDate(data.iat)
                If data.exp > 0 Then data.exp_date = UnixToDate(data.exp)
            End If
        Catch ex As Exception
            ' Any decoding failure, including a payload that deserialises to Nothing, falls back
            ' to an empty record, so the validations row is still written.
            data = New Token_Extracted_Data
        End Try
        ' A single module-wide value: the username of the last token logged, or "" when none was
        ' read.
        mStrTokenUserName = If(data.username, String.Empty)

        Try
            Using conn As New SQLiteConnection(mStrSQLiteConnString)
                conn.Open()
                Using cmd As New SQLiteCommand("INSERT INTO validations (userid, username, role, roleId, email, ipaddr, status, statusMsg,
requestUri, method, nbf, iat, exp, nbf_date, iat_date, exp_date, iss, aud, jti, token) VALUES (@userid, @username, @role, @roleId,
@email, @ipaddr, @status, @statusMsg, @requestUri, @method, @nbf, @iat, @exp, @nbf_date, @iat_date, @exp_date, @iss, @aud, @jti, @token);", conn)
                    cmd.Parameters.AddWithValue("@userid", data.userid)
                    cmd.Parameters.AddWithValue("@username", data.username)
                    cmd.Parameters.AddWithValue("@role", data.role)
                    cmd.Parameters.AddWithValue("@roleId", data.roleId)
                    cmd.Parameters.AddWithValue("@email", data.email)
                    cmd.Parameters.AddWithValue("@ipaddr", strIp)
                    cmd.Parameters.AddWithValue("@status", intStatus)
                    cmd.Parameters.AddWithValue("@statusMsg", strStatus)
                    cmd.Parameters.AddWithValue("@requestUri", strRequestUri)
                    cmd.Parameters.AddWithValue("@method", strMethod)
                    cmd.Parameters.AddWithValue("@nbf", CLng(data.nbf))
                    cmd.Parameters.AddWithValue("@iat", CLng(data.iat))
                    cmd.Parameters.AddWithValue("@exp", CLng(data.exp))
                    cmd.Parameters.AddWithValue("@nbf_date", data.nbf_date)
                    cmd.Parameters.AddWithValue("@iat_date", data.iat_date)
                    cmd.Parameters.AddWithValue("@exp_date", data.exp_date)
                    cmd.Parameters.AddWithValue("@iss", data.iss)
                    cmd.Parameters.AddWithValue("@aud", data.aud)
                    cmd.Parameters.AddWithValue("@jti", data.jti)
                    cmd.Parameters.AddWithValue("@token", strToken)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            ' A failed insert is only logged; the caller gets no signal.
            WriteActivityLog("AddCardexTokens -- " & ex.Message, enumEventLogEntryType.ErrorEventType)
        End Try
    End Sub

    Private Function UnixToDate(seconds As Double) As String
        ' Counts the seconds from the Unix epoch in UTC. The format has no fraction, so any part
        ' of a second is not shown.
        Return New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddSeconds(seconds).ToString("yyyy-MM-dd HH:mm:ss")
    End Function

End Module
