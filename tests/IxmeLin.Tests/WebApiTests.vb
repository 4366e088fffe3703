Imports System.Security.Claims
Imports System.Web
Imports System.Web.Hosting
Imports Swagger.Net

Public Class WebApiTests

    ' The API refuses to start without JWT_Parameters.json and reads it and params otherwise.
    <Fact>
    Sub StartRefusesWithoutJwtParametersAndReadsThemOtherwise()
        ' writeJwt:=False leaves JWT_Parameters.json unwritten, so Register has to throw.
        Dim host As New ApiHost(writeJwt:=False)
        ' Assert.Throws matches the exact type, so Register must raise a plain Exception, not a
        ' subclass.
        Dim ex = Assert.Throws(Of Exception)(Sub() WebApiConfig.Register(New HttpConfiguration()))
        Assert.Contains("JWT_Parameters.json Error!!", ex.Message)

        ' A fresh host writes the JWT file. The params row is set before Register because Register
        ' loads both into the module fields checked below.
        host = New ApiHost()
        Exec("UPDATE params SET userAuth = 1, swagModel = 1, SwaggerTitle = @p0", "Mi API")
        Dim config As New HttpConfiguration()
        WebApiConfig.Register(config)
        ' The secret, issuer and lifetime must equal what ApiHost wrote into the JWT file.
        Assert.Equal(ApiHost.Jwt.JWT_SECRET_KEY, mStrSecretKey)
        Assert.Equal("https://localhost", mStrIssuerURL)
        Assert.Equal(5, mIntMinutes)
        Assert.True(mBolAuthUsers)
        Assert.Equal(1, mIntSwagModel)
        Assert.Equal("Mi API", mStrSwaggerTitle)
        ' Register also maps the route named DefaultApi.
        Assert.NotNull(config.Routes("DefaultApi"))
    End Sub

    ' POST /order answers and logs the signature, the request and the answer.
    <Fact>
    Sub OrderAnswersAndLogs()
        Dim host As New ApiHost()
        host.Start()
        ' The body is a JSON string literal with its quotes, so the action gets tienda 7 and
        ' appends it to "Tienda prendida ".
        Dim r = host.Send("POST", "/order", """tienda 7""", headers:=New Dictionary(Of String, String) From {{"Rappi-Signature", "sig-1"}})
        Assert.Equal(200, r.Status)
        Assert.Equal("{""status"":""OK"",""description"":""Tienda prendida tienda 7""}", r.Body)
        ' An empty body still answers 200; the value becomes empty and leaves the trailing space.
        Assert.Equal("{""status"":""OK"",""description"":""Tienda prendida ""}", host.Send("POST", "/order", "").Body)
        ' Shutting log4net down flushes and closes its appenders, so the file can be read whole.
        log4net.LogManager.Shutdown()
        Dim log = File.ReadAllText(mPathAppDocs & "Logs\WebApi" & mStrLogSuffix & ".log")
        Assert.Contains("Rappi-Signature: sig-1", log)
        ' The log keeps the raw body, quotes included.
        Assert.Contains("Recibido: ""tienda 7""", log)
    End Sub

    ' A valid bearer token passes and its claims are written to validations.
    <Fact>
    Sub ValidTokenPassesAndIsRecorded()
        Dim host As New ApiHost()
        host.Start()
        ' The claims checked below (juan, j-1) come from the token that ApiHost.Token issues.
        Dim r = host.Send("GET", "/t/admins", bearer:=ApiHost.Token("admins"))
        Assert.Equal(200, r.Status)
        Dim row = Query("SELECT * FROM validations").Rows(0)
        ' An accepted token is recorded as 202 even though the HTTP answer is 200. SQLite integers
        ' come back as Long, hence 202L.
        Assert.Equal(202L, row("status"))
        Assert.Equal("juan", row("username"))
        Assert.Equal("j-1", row("jti"))
        Assert.Equal("/t/admins", row("requestUri"))
        Assert.True(CDate(row("exp_date")) > DateTime.UtcNow)
        ' The filter also leaves the token's user name in the module field mStrTokenUserName.
        Assert.Equal("juan", mStrTokenUserName)
    End Sub

    <Fact>
    Sub MissingExpiredOrForeignTokensGet401()
        Dim host As New ApiHost()
        host.Start()
        ' The three cases are no token, an expired token (-120), and a token signed with an
        ' unrelated secret from GenerateRandomBytesToHex(64). All get the same body.
        For Each bearer In {Nothing, ApiHost.Token("admins", -120), ApiHost.Token("admins", secret:=GenerateRandomBytesToHex(64))}
            Dim r = host.Send("GET", "/t/admins", bearer:=bearer)
            Assert.Equal(401, r.Status)
            Assert.Equal("{""Message"":""Authorization has been denied for this request.""}", r.Body)
        Next
        ' Each refusal writes its own validations row, so there are exactly three.
        Assert.Equal(3, Query("SELECT * FROM validations WHERE status = 401").Rows.Count)
        Assert.Equal(401, host.Send("GET", "/t/signed").Status)
    End Sub

    <Fact>
    Sub CallerOutsideTheRolesGets403()
        Dim host As New ApiHost()
        host.Start()
        Dim r = host.Send("GET", "/t/admins", bearer:=ApiHost.Token("users"))
        Assert.Equal(403, r.Status)
        Assert.Contains("does not have permission", r.Body)
        ' The role failure is recorded too, with 403 rather than 401.
        Assert.Equal(403L, Query("SELECT status FROM validations").Rows(0)(0))
    End Sub

    <Fact>
    Sub DebugModeLetsEveryCallThroughButDebugLogDoesNot()
        Dim host As New ApiHost()
        ' debugLog is set before Start. Alone it opens nothing, as the 401 below shows.
        Exec("UPDATE params SET debugLog = 1")
        host.Start()
        Assert.Equal(401, host.Send("GET", "/t/admins").Status)

        ' This change comes after Start and still takes effect, so debug is read while requests
        ' are handled, not only at startup.
        Exec("UPDATE params SET debug = 1, debugLog = 0")
        Assert.Equal(200, host.Send("GET", "/t/signed").Status)
        Assert.Equal(200, host.Send("GET", "/t/admins").Status)
        ' Requests let through by debug are still recorded, newest id first, with "DEBUG MODE" in
        ' place of a token.
        Assert.Equal("DEBUG MODE", Query("SELECT token FROM validations ORDER BY id DESC").Rows(0)(0))
    End Sub

    ' ValidateUser's branches.
    <Fact>
    Sub ValidateUserTakesTheTokenOrTheUsersTable()
        ' The host is not started here; ValidateUser is called directly.
        Dim host As New ApiHost()
        Dim request As New HttpRequestMessage(HttpMethod.Get, "http://localhost/t")
        ' The request needs a configuration so that ValidateUser can build error responses from
        ' it.
        request.SetConfiguration(New HttpConfiguration())
        Dim user As New ClaimsPrincipal(New ClaimsIdentity({New Claim("user", "Ana")}, "Bearer"))

        ' Without auth:=True the user name is taken from the token's user claim, and the users
        ' table is not read.
        Dim r = Security.UserAuthorization.ValidateUser(user, request, "g", "ip")
        Assert.True(r.status)
        Assert.Equal("Ana", r.user.user)

        ' The row's username is "ana" while the claim says "Ana", so the lookup ignores case.
        Exec("INSERT INTO users (username, password, email, role, status, roleid) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)", "ana", "h", "ana@example.com", "users", 1, 2)
        ' auth:=True makes ValidateUser read the users table, which fills roleId and email.
        r = Security.UserAuthorization.ValidateUser(user, request, "g", "ip", auth:=True)
        Assert.True(r.status)
        Assert.Equal(2, r.user.roleId)
        Assert.Equal("ana@example.com", r.user.email)

        Exec("UPDATE users SET status = 0")
        ' Setting mBolAuthUsers forces the same table lookup as auth:=True. The user is now
        ' inactive (status 0), so the answer is 401 with invalid_grant.
        mBolAuthUsers = True
        r = Security.UserAuthorization.ValidateUser(user, request, "g", "ip")
        Assert.False(r.status)
        Assert.Equal(HttpStatusCode.Unauthorized, r.response.StatusCode)
        Assert.Contains("invalid_grant", r.response.Content.ReadAsStringAsync().Result)

        ' Without the table the query fails, and the SQLite error is turned into 503 with
        ' sqlite_error.
        Exec("DROP TABLE users")
        r = Security.UserAuthorization.ValidateUser(user, request, "g", "ip")
        Assert.Equal(HttpStatusCode.ServiceUnavailable, r.response.StatusCode)
        Assert.Contains("sqlite_error", r.response.Content.ReadAsStringAsync().Result)

        ' An unauthenticated identity with no claims becomes Anonymous with userid 999. This
        ' happens even though mBolAuthUsers is on and the table is gone, so this case is decided
        ' before any query.
        r = Security.UserAuthorization.ValidateUser(New ClaimsPrincipal(New ClaimsIdentity()), request, "g", "ip")
        Assert.Equal("Anonymous", r.user.user)
        Assert.Equal(999, r.user.userid)
    End Sub

    ' The HTTPS-only attributes refuse plain http.
    <Fact>
    Sub HttpsAttributesRefusePlainHttp()
        Dim host As New ApiHost()
        host.Start()
        Dim r = host.Send("GET", "/t/https")
        Assert.Equal(403, r.Status)
        Assert.Equal("HTTPS Required for this call", r.Body)
        ' The same route passes once the scheme is https.
        Assert.Equal(200, host.Send("GET", "/t/https", scheme:="https").Status)
        ' HttpsValidator's message ends with a period, so Contains is used instead of Equal.
        r = host.Send("GET", "/t/validated")
        Assert.Equal(403, r.Status)
        Assert.Contains("HTTPS Required for this call.", r.Body)
    End Sub

    ' The Swagger document and page take the params' settings, the root URL and the filters.
    <Fact>
    Sub SwaggerDocumentAndPageTakeTheParamsAndTheFilters()
        Dim host As New ApiHost()
        ' swagModel -1 later reaches the UI page as defaultModelsExpandDepth -1.
        Exec("UPDATE params SET swagModel = -1, SwaggerApiVersion = @p0, SwaggerTitle = @p1, SwaggerDescription = @p2,
SwaggerContactEmail = @p3, SwaggerTokenUrl = @p4, SwaggerDocumentTitle = @p5", "v2", "Mi API", "Pedidos", "ana@example.com",
             "https://api.example.com/token", "Docs de Mi API")
        host.Start()
        ' Forwarded headers make the document's host and scheme follow the proxy instead of
        ' localhost.
        Dim r = host.Send("GET", "/swagger/docs/v2", headers:=New Dictionary(Of String, String) From {
                          {"X-Forwarded-Host", "api.example.com"}, {"X-Forwarded-Proto", "https"}})
        Assert.Equal(200, r.Status)
        Dim doc = Newtonsoft.Json.JsonConvert.DeserializeObject(Of SwaggerDocument)(r.Body)
        Assert.Equal("2.0", doc.swagger)
        Assert.Equal({"v2", "Mi API", "Pedidos", "ana@example.com"}, {doc.info.version, doc.info.title, doc.info.description, doc.info.contact.email})
        Assert.Equal("https://api.example.com/token", doc.securityDefinitions("oauth2").tokenUrl)
        Assert.Equal({"api.example.com", "https"}, {doc.host, doc.schemes.Single()})
        Assert.Equal("/myapi", doc.basePath)
        ' Only the ShowInSwagger actions appear, and their paths are relative to basePath.
        Assert.Equal({"/shown"}, doc.paths.Keys)
        ' The SwaggerResponse attribute's text becomes the 404 description.
        Assert.Equal("No existe.", doc.paths("/shown")("get").responses("404").description)
        Assert.Equal({"get", "post"}, doc.paths("/shown").Keys.OrderBy(Function(k) k))
        ' Only the version named in SwaggerApiVersion is served.
        Assert.Equal(404, host.Send("GET", "/swagger/docs/v1").Status)

        Dim page = host.Send("GET", "/swagger/ui/index").Body
        Assert.Contains("<title>Docs de Mi API</title>", page)
        Assert.Contains("""url"":""http://localhost/swagger/docs/v2""", page)
        Assert.Contains("""defaultModelsExpandDepth"":-1", page)
    End Sub

    ' With swagAuth on, the Swagger pages ask for an active swagger user and each try is recorded.
    <Fact>
    Sub SwaggerAccessControlAsksForAnActiveSwaggerUser()
        Dim host As New ApiHost()
        Exec("UPDATE params SET swagAuth = 1, SwaggerApiVersion = @p0", "v1")
        ' Both users share the hash of "clave", but only ana is active. The old lastaccess lets
        ' the test see whether a login updated it.
        Exec("INSERT INTO swagger (username, password, status, lastaccess) VALUES (@p0, @p1, '1', @p3), (@p2, @p1, '0', @p3)",
             "ana", SimpleHash.ComputeHash("clave", "SHA256", Nothing), "luis", "2000-01-01 00:00:00")
        host.Start()
        ' Builds a Basic Authorization header from user:password, UTF-8 encoded and then base64
        ' encoded.
        Dim basic = Function(user As String, password As String) New Dictionary(Of String, String) From {
            {"Authorization", "Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(user & ":" & password))}}
        ' With no credentials the answer is 401 with a Basic challenge.
        Dim r = host.Send("GET", "/swagger/docs/v1")
        Assert.Equal(401, r.Status)
        Assert.Equal({"Basic"}, r.Headers("WWW-Authenticate"))
        Assert.Equal("{""Message"":""Authorization has been denied for this request.""}", r.Body)
        ' luis has the right password but is inactive; ana then tries a wrong password. Both get
        ' 401.
        Assert.Equal(401, host.Send("GET", "/swagger/docs/v1", headers:=basic("luis", "clave")).Status)
        Assert.Equal(401, host.Send("GET", "/swagger/docs/v1", headers:=basic("ana", "otra")).Status)
        ' "Ana" passes, so the user name is matched without regard to case.
        r = host.Send("GET", "/swagger/docs/v1", headers:=basic("Ana", "clave"))
        Assert.Equal(200, r.Status)
        Assert.Contains("""swagger"":""2.0""", r.Body)
        ' /order lies outside the Swagger gate and needs no credentials.
        Assert.Equal(200, host.Send("POST", "/order", """tienda 7""").Status)

        ' Every attempt on the document URL is logged in order. The attempt without credentials
        ' has an empty username.
        Assert.Equal(":401:Unauthorized,luis:401:Unauthorized,ana:401:Unauthorized,ana:200:OK",
                     Query("SELECT group_concat(username || ':' || status || ':' || statusMsg) FROM (SELECT * FROM cardex_swagger WHERE requestUri = '/swagger/docs/v1' ORDER BY id)").Rows(0)(0))
        ' The logins update the swagger rows: ana gets OK, the caller's address and a newer
        ' lastaccess, while inactive luis still gets Unauthorized.
        Dim users = Query("SELECT laststatus, lastipaddr, lastaccess > '2000-01-01 00:00:00' FROM swagger ORDER BY id")
        Assert.Equal({"OK", GetIpAddress().Trim, "1"}, {users.Rows(0)(0), users.Rows(0)(1), users.Rows(0)(2).ToString})
        Assert.Equal("Unauthorized", users.Rows(1)(0))

        ' The new host starts from fresh tables, since the rows logged above are gone, and
        ' swagAuth is off again.
        host = New ApiHost()
        Exec("UPDATE params SET SwaggerApiVersion = @p0", "v1")
        host.Start()
        Assert.Equal(200, host.Send("GET", "/swagger/docs/v1").Status)
        ' With swagAuth off, nothing is written to cardex_swagger.
        Assert.Equal(0, Query("SELECT * FROM cardex_swagger").Rows.Count)
    End Sub

    <Fact>
    Sub HostAsSeenByOriginalClientFollowsForwardedHeaders()
        Dim request As New HttpRequestMessage(HttpMethod.Get, "http://internal:8080/x")
        ' Without forwarded headers, the request URL's scheme, host and port 8080 are kept.
        Assert.Equal("http://internal:8080", ComputeHostAsSeenByOriginalClient(request))
        request.Headers.Add("X-Forwarded-Host", "api.example.com,proxy")
        request.Headers.Add("X-Forwarded-Proto", "https,http")
        request.Headers.Add("X-Forwarded-Port", "443,80")
        ' The first entry of each comma list is used, and port 443 does not appear in the result.
        Assert.Equal("https://api.example.com", ComputeHostAsSeenByOriginalClient(request))
    End Sub

    ' The caller's address from the connection, or from the X-Forwarded-For of a proxy on this machine.
    <Fact>
    Sub IpAddressComesFromForwardedForOrTheConnection()
        ' Caller feeds HttpContext.Current a chosen remote address and X-Forwarded-For header.
        HttpContext.Current = New HttpContext(New Caller("10.1.2.3", Nothing))
        Assert.Equal("10.1.2.3", GetIpAddress().Trim)
        HttpContext.Current = New HttpContext(New Caller("10.1.2.3", "203.0.113.9"))
        Assert.Equal("10.1.2.3", GetIpAddress().Trim)
        HttpContext.Current = New HttpContext(New Caller("127.0.0.1", "198.51.100.7, 203.0.113.9"))
        Assert.Equal("203.0.113.9", GetIpAddress().Trim)
        ' GetIpAddress also stores the address in mIpaddr, left-padded to 15 characters (4 spaces
        ' plus 11 here), which is why callers trim.
        Assert.Equal("    203.0.113.9", mIpaddr)
        ' Cleared so that later tests do not see the fake context.
        HttpContext.Current = Nothing
    End Sub

    ''' <summary>
    ''' X-Forwarded-For is not a known header, so HttpRequest asks for it through the two
    ''' unknown-header overrides below.
    ''' </summary>
    Private Class Caller
        Inherits SimpleWorkerRequest
        Private ReadOnly remote As String, forwarded As String
        Sub New(remote As String, forwarded As String)
            MyBase.New("/", AppDomain.CurrentDomain.BaseDirectory, "x", "", New StringWriter())
            Me.remote = remote
            Me.forwarded = forwarded
        End Sub
        Public Overrides Function GetRemoteAddress() As String
            Return remote
        End Function
        Public Overrides Function GetUnknownRequestHeader(name As String) As String
            Return If(name = "X-Forwarded-For", forwarded, Nothing)
        End Function
        Public Overrides Function GetUnknownRequestHeaders() As String()()
            ' With no forwarded value the header list is empty, so the header is absent rather
            ' than null.
            Return If(forwarded Is Nothing, {}, {New String() {"X-Forwarded-For", forwarded}})
        End Function
    End Class

    ' Salted hashes are verified; a wrong password is not.
    <Fact>
    Sub SimpleHashVerifiesOnlyTheRightPassword()
        Dim first = SimpleHash.ComputeHash("123456", "SHA256", Nothing)
        ' Hashing the same password twice gives different results because each hash carries its
        ' own new salt.
        Assert.NotEqual(first, SimpleHash.ComputeHash("123456", "SHA256", Nothing))
        ' The algorithm name is matched without regard to case.
        Assert.True(SimpleHash.VerifyHash("123456", "sha256", first))
        Assert.False(SimpleHash.VerifyHash("1234567", "SHA256", first))
        ' Verifying with a different algorithm than the one used to hash fails.
        Assert.False(SimpleHash.VerifyHash("123456", "SHA512", first))
    End Sub

End Class
