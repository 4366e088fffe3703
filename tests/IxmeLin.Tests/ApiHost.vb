Imports System.IdentityModel.Tokens.Jwt
Imports System.Security.Claims
Imports Microsoft.IdentityModel.Tokens
Imports Newtonsoft.Json
Imports Owin

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' An API folder (Cfg/JWT_Parameters.json and the database) and the Web API's own pipeline,
''' WebApiConfig.Register, SwaggerConfig.Register then Startup as the host runs them, called in memory.
''' </summary>
Friend Class ApiHost
    ''' <summary>
    ''' One key is shared by every instance in the run; it is the hex text of 64 random bytes, and
    ''' Token signs with the UTF-8 bytes of that text.
    ''' </summary>
    Public Shared ReadOnly Jwt As New JWT_Data With {
        .JWT_ISSUER_TOKEN = "https://localhost", .JWT_AUDIENCE_TOKEN = "https://localhost",
        .JWT_SECRET_KEY = GenerateRandomBytesToHex(64), .JWT_EXPIRE_MINUTES = 5}

    Public ReadOnly Folder As String
    Private app As Func(Of IDictionary(Of String, Object), Task)

    Public Sub New(Optional writeJwt As Boolean = True)
        ' Each host gets a new temp folder, and the m-prefixed globals are pointed at it, so a
        ' later ApiHost redirects every test; this is why the assembly turns off parallel runs.
        Folder = Path.Combine(Path.GetTempPath(), "web_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Folder & "Cfg")
        mStrJWTParametersFile = Folder & "Cfg\JWT_Parameters.json"
        mStrSQLiteDBFile = Folder & "Data\" & mStrSQLiteDBFileName
        mStrSQLiteConnString = "Data Source=" & mStrSQLiteDBFile & ";Version=3;New=False;Compress=True;"
        ' With writeJwt False no parameters file exists, which lets a test see how the pipeline
        ' behaves without one.
        If writeJwt Then File.WriteAllText(mStrJWTParametersFile, JsonConvert.SerializeObject(Jwt))
        Create_db(False)
        mBolDebugWebApi = False
        mBolAuthUsers = False
        mBolDebugLog = False
    End Sub

    ''' <summary>
    ''' Start must be called before Send, since it builds the app delegate that Send invokes; the
    ''' registration order follows the host's.
    ''' </summary>
    Public Sub Start()
        Dim config As New HttpConfiguration()
        WebApiConfig.Register(config)
        SwaggerConfig.Register(config)
        Dim builder As New Microsoft.Owin.Builder.AppBuilder()
        Call New Startup().Configuration(builder)
        log4net.Config.XmlConfigurator.Configure(New FileInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Web.config")))
        builder.UseWebApi(config)
        app = CType(builder.Build(GetType(Func(Of IDictionary(Of String, Object), Task))), Func(Of IDictionary(Of String, Object), Task))
    End Sub

    ''' <summary>
    ''' A negative expires gives a token that has already expired: with -120, notBefore is now-180s
    ''' and expiry is now-120s, so notBefore still comes before expiry.
    ''' </summary>
    Public Shared Function Token(role As String, Optional expires As Integer = 300, Optional secret As String = Nothing) As String
        ' secret lets a test sign with a key other than the shared one.
        Dim key As New SymmetricSecurityKey(Text.Encoding.UTF8.GetBytes(If(secret, Jwt.JWT_SECRET_KEY)))
        Dim claims = {New Claim("jti", "j-1"), New Claim("userid", "7"), New Claim("username", "juan"), New Claim("user", "juan"),
                      New Claim("role", role), New Claim("roleId", "9"), New Claim("email", "juan@example.com")}
        Dim now = DateTime.UtcNow
        Dim jwtToken As New JwtSecurityToken(Jwt.JWT_ISSUER_TOKEN, Jwt.JWT_AUDIENCE_TOKEN, claims, now.AddSeconds(Math.Min(0, expires) - 60),
                                             now.AddSeconds(expires), New SigningCredentials(key, SecurityAlgorithms.HmacSha256))
        Return New JwtSecurityTokenHandler().WriteToken(jwtToken)
    End Function

    ''' <summary>Sends one request through the pipeline; gives the status code, the body and the headers.</summary>
    Public Function Send(method As String, pathAndQuery As String, Optional body As String = Nothing, Optional bearer As String = Nothing,
                         Optional scheme As String = "http", Optional headers As Dictionary(Of String, String) = Nothing) As (Status As Integer, Body As String, Headers As IDictionary(Of String, String()))
        ' Header names ignore case, so a header passed in replaces a default such as Host or
        ' Authorization whatever its case.
        Dim reqHeaders As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase) From {{"Host", {"localhost"}}}
        If body IsNot Nothing Then reqHeaders("Content-Type") = {"application/json"}
        If bearer IsNot Nothing Then reqHeaders("Authorization") = {"Bearer " & bearer}
        If headers IsNot Nothing Then
            For Each h In headers
                reqHeaders(h.Key) = {h.Value}
            Next
        End If
        Dim response As New MemoryStream
        ' OWIN keys are case-sensitive, hence Ordinal; the OnSendingHeaders entry accepts
        ' callbacks but never runs them.
        Dim env As New Dictionary(Of String, Object)(StringComparer.Ordinal) From {
            {"owin.Version", "1.0"}, {"owin.RequestMethod", method}, {"owin.RequestScheme", scheme}, {"owin.RequestPathBase", ""},
            {"owin.RequestPath", pathAndQuery}, {"owin.RequestQueryString", ""}, {"owin.RequestProtocol", "HTTP/1.1"},
            {"owin.RequestHeaders", reqHeaders}, {"owin.RequestBody", New MemoryStream(Text.Encoding.UTF8.GetBytes(If(body, "")))},
            {"owin.ResponseHeaders", New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)},
            {"owin.ResponseBody", response}, {"owin.CallCancelled", Threading.CancellationToken.None},
            {"server.OnSendingHeaders", New Action(Of Action(Of Object), Object)(Sub(callback, state) Return)}}
        ' Waiting on the task keeps Send synchronous.
        app(env).Wait()
        ' If the pipeline never sets a status, the OWIN default of 200 applies.
        Dim status = If(env.ContainsKey("owin.ResponseStatusCode"), CInt(env("owin.ResponseStatusCode")), 200)
        Return (status, Text.Encoding.UTF8.GetString(response.ToArray()), CType(env("owin.ResponseHeaders"), IDictionary(Of String, String())))
    End Function
End Class
