Imports Newtonsoft.Json

''' <summary>
''' The tests share the static settings in Vars and the m-prefixed globals, and each points the tool
''' at its own folder, so they run one at a time and never rely on what an earlier test left behind.
''' </summary>
Public Class AdminToolTests

    ' First run writes the tool's settings; the login takes the default password.
    <Fact>
    Sub FirstRunWritesSettingsAndLoginTakesDefaultPassword()
        ' The folder must exist before the file can be written, and deleting the file makes
        ' FrmMain see a first run: ReadCFGData returns False and writes the default settings that
        ' are read back below.
        Directory.CreateDirectory(Path.GetDirectoryName(Vars.strCfgFile))
        File.Delete(Vars.strCfgFile)
        Dim frm As New FrmMain
        Assert.False(frm.ReadCFGData())
        Dim cfg = JsonConvert.DeserializeObject(Of CfgData)(File.ReadAllText(Vars.strCfgFile))
        ' The roles are kept in this order; the combo box indexes used by later tests (3 for mods,
        ' 4 for admins) rely on it.
        Assert.Equal({"readonly", "users", "reports", "mods", "admins"}, cfg.Roles)
        Assert.Equal("admin", cfg.LastUser)
        Assert.True(SimpleHash.VerifyHash("123456", "SHA256", cfg.Password))

        ' The handler is registered before UserLogin because the login dialog blocks that call;
        ' the timer ticks on the UI thread while the dialog pumps messages, finds the open
        ' FrmLogin, fills in the password and clicks OK.
        WhenShown(Function(f) TypeOf f Is FrmLogin, Sub(f)
                                                        Dim login = DirectCast(f, FrmLogin)
                                                        Assert.Equal("admin", login.TxbUser.Text)
                                                        login.TxbPass.Text = "123456"
                                                        Click(login.BtnOk)
                                                    End Sub)
        frm.UserLogin()
        Assert.True(Vars.mBoolLoginData)

        ' SaveCFGData writes whatever Vars holds at that moment, so changing strLastUser and
        ' saving must show up in the file on disk.
        Vars.strLastUser = "otro"
        Assert.True(Vars.SaveCFGData())
        Assert.Equal("otro", JsonConvert.DeserializeObject(Of CfgData)(File.ReadAllText(Vars.strCfgFile)).LastUser)
    End Sub

    ' Reading an API folder creates Cfg, Data and every table that the forms read.
    <Fact>
    Sub ReadingApiFolderCreatesFoldersAndDatabase()
        ' OpenApiFolder saves TxbPath and reads it back, and that creates the Cfg and Data folders
        ' and the database under the new API folder.
        Dim frm = OpenApiFolder()
        Assert.True(Directory.Exists(mPathWEBAPI & "Cfg"))
        Assert.True(File.Exists(mStrSQLiteDBFile))
        Assert.Equal(mPathWEBAPI & "Data\" & mStrSQLiteDBFileName, mStrSQLiteDBFile)
        For Each table In {"users", "swagger", "params", "tokens", "validations", "cardex_swagger"}
            Assert.NotNull(Query("SELECT * FROM " & table))
        Next
        ' SQLite integers come back as Long, so the single params row is compared with 1L; later
        ' queries on that table use id 1 for the same reason.
        Assert.Equal(1L, Query("SELECT id FROM params").Rows(0)(0))
        Assert.True(frm.BtnDefaultJWT.Enabled)
        ' The five roles in the combo box are the Roles read from the settings file.
        Assert.Equal(5, frm.CboRoles.Items.Count)
    End Sub

    ' "Nuevo..." writes the default JWT parameters.
    <Fact>
    Sub DefaultJwtParametersAreWritten()
        Dim frm = OpenApiFolder()
        Click(frm.BtnDefaultJWT)
        Dim jwt = JsonConvert.DeserializeObject(Of JWT_Data)(File.ReadAllText(mStrJWTParametersFile))
        Assert.Equal("https://localhost", jwt.JWT_ISSUER_TOKEN)
        Assert.Equal("https://localhost", jwt.JWT_AUDIENCE_TOKEN)
        Assert.Equal(5, jwt.JWT_EXPIRE_MINUTES)
        ' The key must be exactly 128 uppercase hex characters, and the same value must be copied
        ' into TxbSecretKey.
        Assert.Matches("^[0-9A-F]{128}$", jwt.JWT_SECRET_KEY)
        Assert.Equal(jwt.JWT_SECRET_KEY, frm.TxbSecretKey.Text)
        ' Once the parameters file exists, the button is disabled, so the defaults cannot be
        ' written a second time.
        Assert.False(frm.BtnDefaultJWT.Enabled)
    End Sub

    ' Editing the JWT fields and flags, "G" and "Grabar"; the flags come back on reading.
    <Fact>
    Sub EditedJwtParametersAndFlagsAreSaved()
        Dim frm = OpenApiFolder(withJwt:=True)
        Dim oldKey = frm.TxbSecretKey.Text
        ' TxbSecretKey is editable only while ChkWebCfg is checked; saving clears that check
        ' again, as the assert after the save shows.
        frm.ChkWebCfg.Checked = True
        Assert.True(frm.TxbSecretKey.Enabled)
        Click(frm.BtnGenRandomBytes)
        Dim newKey = frm.TxbSecretKey.Text
        Assert.NotEqual(oldKey, newKey)
        frm.TxbExpireMinutes.Text = "30"
        frm.ChkDebug.Checked = True
        frm.ChkUsers.Checked = False
        frm.ChkDebugLog.Checked = True
        Click(frm.BtnSaveJwt)

        Dim jwt = JsonConvert.DeserializeObject(Of JWT_Data)(File.ReadAllText(mStrJWTParametersFile))
        Assert.Equal(newKey, jwt.JWT_SECRET_KEY)
        Assert.Equal(30, jwt.JWT_EXPIRE_MINUTES)
        Dim row = Query("SELECT debug, userAuth, debugLog FROM params WHERE id = 1").Rows(0)
        ' Each flag is stored as 1 or 0 (Long) in the params row with id 1, in the order debug,
        ' userAuth, debugLog.
        Assert.Equal({1L, 0L, 1L}, row.ItemArray)
        Assert.False(frm.ChkWebCfg.Checked)

        ' Clearing the global first shows that ReadJWTSQLiteCfg reloads the flags and the minutes
        ' from the saved data rather than keeping the values in memory.
        mBolDebugWebApi = False
        frm.ReadJWTSQLiteCfg()
        Assert.True(frm.ChkDebug.Checked)
        Assert.False(frm.ChkUsers.Checked)
        Assert.True(frm.ChkDebugLog.Checked)
        Assert.Equal(30, mIntMinutes)
    End Sub

    ' New, save, pick, update, reset password, delete and clear.
    <Fact>
    Sub ApiUsersAreSavedPickedUpdatedResetAndDeleted()
        Dim frm = OpenApiFolder()
        ' The user name is stored in lowercase ("Ju_n" becomes "ju_n"), role index 3 maps to mods
        ' with roleid 4, and a new user gets the password 123456.
        AddUser(frm, "Ju_n", 3)
        ' "juan" fits "ju_n" read as a LIKE pattern: update, reset and delete leave it alone.
        AddUser(frm, "juan", 0)
        Dim users = Query("SELECT * FROM users")
        Assert.Equal("ju_n", users.Rows(0)("username"))
        Assert.Equal("mods", users.Rows(0)("role"))
        Assert.Equal(4L, users.Rows(0)("roleid"))
        Assert.True(SimpleHash.VerifyHash("123456", "SHA256", users.Rows(0)("password").ToString))

        ClickCell(frm.DgvUsers, 0)
        ' Clicking row 0 fills the panel; the id is shown padded to five digits, so id 1 appears
        ' as "00001".
        Assert.Equal("00001", frm.TxbUserID.Text)
        Assert.Equal("ju_n", frm.TxbUserName.Text)
        Assert.Equal("ju_n@example.com", frm.TxbEmail.Text)
        Assert.Equal("4", frm.TxbRolId.Text)
        Assert.StartsWith("Ultimo Acceso: ", frm.LblLast.Text)
        Assert.True(frm.BtnUpdate.Enabled)

        frm.TxbName.Text = "Juan Perez"
        ' Index 4 is admins, stored with roleid 9; an unchecked status is stored as 0.
        frm.CboRoles.SelectedIndex = 4
        frm.ChkStatus.Checked = False
        Click(frm.BtnUpdate)
        Dim row = Query("SELECT name, role, roleid, status FROM users").Rows(0)
        Assert.Equal({"Juan Perez", "admins", 9L, 0L}, row.ItemArray)
        ' The update matches the user name exactly, so the other user, "juan", keeps the name
        ' "juan Name" that AddUser gave it.
        Assert.Equal("juan Name", Query("SELECT name FROM users WHERE username = 'juan'").Rows(0)(0))

        ' Setting every password to "otra" makes the effect of the reset visible: only the row
        ' that is reset returns to 123456.
        Exec("UPDATE users SET password = @p0", SimpleHash.ComputeHash("otra", "SHA256", Nothing))
        ' The reset shows a modal message box, so the timer that closes it has to be set up before
        ' the call, or the call would never return.
        CloseNextMessageBox()
        ' The mixed-case "Ju_n" still finds the lowercase "ju_n", and "juan" keeps "otra", which
        ' shows the underscore is not treated as a wildcard.
        Assert.True(frm.SQLiteRemovePasswordUser("Ju_n"))
        Assert.True(Vars.CheckUserPass("ju_n", "123456"))
        Assert.True(Vars.CheckUserPass("juan", "otra"))

        ClickCell(frm.DgvUsers, 0)
        Click(frm.BtnClear)
        Assert.Equal("", frm.TxbUserName.Text)
        Assert.False(frm.BtnDel.Enabled)

        ' The delete matches "JU_N" regardless of case, removes that row only, and reloads the
        ' grid, which then holds one row.
        Assert.True(frm.SQLiteDeleteUser("JU_N"))
        Assert.Equal("juan", Query("SELECT username FROM users").Rows.Cast(Of DataRow).Single()(0))
        Assert.Equal(1, frm.DgvUsers.Rows.Count)
    End Sub

    <Fact>
    Sub RolesMapToTheirRoleIds()
        Dim frm = OpenApiFolder()
        Dim ids As New List(Of String)
        ' Going down from 4 means each new index differs from the previous one, so each change
        ' refreshes TxbRolId; the expected ids are listed in that order.
        For i = 4 To 0 Step -1
            frm.CboRoles.SelectedIndex = i
            ids.Add(frm.TxbRolId.Text)
        Next
        Assert.Equal({"9", "4", "3", "2", "1"}, ids)
    End Sub

    ' An API user's password (FrmChgPassWd type 0), with the checks that keep it.
    <Fact>
    Sub ApiUserPasswordChangesOnlyWithMatchingEntries()
        Dim frm = OpenApiFolder()
        ' "anaxb" would match "ana_b" if the underscore were a LIKE wildcard; the final assert
        ' shows that its password is left unchanged.
        AddUser(frm, "ana_b", 1)
        AddUser(frm, "anaxb", 1)
        Dim dlg As New FrmChgPassWd(0)

        dlg.txbOldPass.Text = "123456"
        dlg.txbNewPass.Text = "nueva1"
        dlg.txbRetypePass.Text = "nueva2"
        ' The mismatched new entries are rejected first, and the error is attached to txbNewPass.
        dlg.ChngPassword("ana_b")
        Assert.Equal("Contraseñas no coinciden!!", dlg.ErrorProvider1.GetError(dlg.txbNewPass))

        dlg.txbOldPass.Text = "mala"
        dlg.txbRetypePass.Text = "nueva1"
        ' A wrong old password is rejected on txbOldPass and leaves the stored password unchanged.
        dlg.ChngPassword("ana_b")
        Assert.Equal("Contraseña Equivocada!!", dlg.ErrorProvider1.GetError(dlg.txbOldPass))
        Assert.True(Vars.CheckUserPass("ana_b", "123456"))

        dlg.txbOldPass.Text = "123456"
        CloseNextMessageBox()
        dlg.ChngPassword("ana_b")
        Assert.True(Vars.CheckUserPass("ana_b", "nueva1"))
        Assert.True(Vars.CheckUserPass("anaxb", "123456"))
        ' After a change that succeeds, the new-password box is cleared.
        Assert.Equal("", dlg.txbNewPass.Text)
    End Sub

    <Fact>
    Sub CheckUserPassGivesItsCodes()
        Dim frm = OpenApiFolder()
        AddUser(frm, "luis", 0)
        ' The lookup ignores case; mFlgUser returns 0 on success, 1 for a wrong password, 2 for an
        ' unknown user, and 3 once the users table is gone.
        Assert.True(Vars.CheckUserPass("LUIS", "123456"))
        Assert.Equal(0, Vars.mFlgUser)
        Assert.False(Vars.CheckUserPass("luis", "x"))
        Assert.Equal(1, Vars.mFlgUser)
        Assert.False(Vars.CheckUserPass("nadie", "123456"))
        Assert.Equal(2, Vars.mFlgUser)
        Exec("ALTER TABLE users RENAME TO users_old")
        Assert.False(Vars.CheckUserPass("luis", "123456"))
        Assert.Equal(3, Vars.mFlgUser)
        ' With the database file deleted, the code returned is 2, the same as for an unknown user,
        ' not 3.
        File.Delete(mStrSQLiteDBFile)
        Assert.False(Vars.CheckUserPass("luis", "123456"))
        Assert.Equal(2, Vars.mFlgUser)
    End Sub

    ' The tool's own password (FrmChgPassWd type 1); the next login takes the new one.
    <Fact>
    Sub ToolPasswordChangeIsTakenByTheNextLogin()
        Dim frm = OpenApiFolder()
        ' A known hash is stored and saved first, so the old password that the dialog checks is
        ' 123456.
        Vars.strPassword = SimpleHash.ComputeHash("123456", "SHA256", Nothing)
        Vars.SaveCFGData()
        Dim dlg As New FrmChgPassWd(1)
        dlg.txbOldPass.Text = "mala"
        dlg.txbNewPass.Text = "clave9"
        dlg.txbRetypePass.Text = "clave9"
        dlg.ChngPassword("admin")
        Assert.Equal("Contraseña Equivocada!!", dlg.ErrorProvider1.GetError(dlg.txbOldPass))
        dlg.txbOldPass.Text = "123456"
        dlg.ChngPassword("admin")

        ' Reading the settings again takes the hash from the file, which shows that the type 1
        ' change was saved and not only held in memory.
        frm.ReadCFGData()
        Assert.True(SimpleHash.VerifyHash("clave9", "SHA256", Vars.strPassword))
        WhenShown(Function(f) TypeOf f Is FrmLogin, Sub(f)
                                                        DirectCast(f, FrmLogin).TxbPass.Text = "clave9"
                                                        Click(DirectCast(f, FrmLogin).BtnOk)
                                                    End Sub)
        frm.UserLogin()
        ' After login, mStrPassword holds the password as typed, not its hash.
        Assert.Equal("clave9", Vars.mStrPassword)
    End Sub

    ' Swagger users: new, save, pick.
    <Fact>
    Sub SwaggerUsersAreSavedAndPicked()
        Dim frm = OpenApiFolder()
        Click(frm.BtnAddNewSwagger)
        frm.TxbUserNameSwagger.Text = "Docs"
        Click(frm.BtnSaveSwagger)
        Dim row = Query("SELECT username, password, status FROM swagger").Rows(0)
        ' As with API users, the Swagger user name is stored in lowercase with the default
        ' password and an active status.
        Assert.Equal("docs", row("username"))
        Assert.True(SimpleHash.VerifyHash("123456", "SHA256", row("password").ToString))
        ClickCell(frm.DgvUsersSw, 0)
        Assert.Equal("docs", frm.TxbUserNameSwagger.Text)
        Assert.True(frm.ChkStatusSwagger.Checked)
        Assert.StartsWith("Ultimo Acceso: ", frm.LblLastSwagger.Text)
    End Sub

    ' The Swagger users' buttons act on the picked row and on no other.
    <Fact>
    Sub SwaggerUserButtonsActOnThePickedRowOnly()
        Dim frm = OpenApiFolder()
        For Each name In {"uno", "dos", "tres"}
            Click(frm.BtnAddNewSwagger)
            frm.TxbUserNameSwagger.Text = name
            Click(frm.BtnSaveSwagger)
        Next
        ' Every Swagger password is set to "otra" so that the reset can be seen on the one row it
        ' touches.
        Exec("UPDATE swagger SET password = @p0", SimpleHash.ComputeHash("otra", "SHA256", Nothing))

        ClickCell(frm.DgvUsersSw, 0)
        ' The delete acts on the id of the clicked row (uno); the next row 0 is then dos.
        Assert.True(frm.SQLiteDeleteUserSwagger(frm.TxbUserIDSwagger.Text))
        Assert.Equal(2, frm.DgvUsersSw.Rows.Count)
        ClickCell(frm.DgvUsersSw, 0)
        Assert.Equal("dos", frm.TxbUserNameSwagger.Text)
        CloseNextMessageBox()
        ' The reset returns dos to 123456, which is why 123456 is accepted as the old password
        ' below, while tres keeps "otra".
        Assert.True(frm.SQLiteRemovePasswordUserSwagger(frm.TxbUserIDSwagger.Text))

        ' Type 2 acts on the Swagger user whose id is passed, and it runs the same two checks as
        ' type 0.
        Dim dlg As New FrmChgPassWd(2, frm.TxbUserIDSwagger.Text)
        dlg.txbOldPass.Text = "123456"
        dlg.txbNewPass.Text = "nueva1"
        dlg.txbRetypePass.Text = "nueva2"
        dlg.ChngPassword("dos")
        Assert.Equal("Contraseñas no coinciden!!", dlg.ErrorProvider1.GetError(dlg.txbNewPass))
        dlg.txbOldPass.Text = "otra"
        dlg.txbRetypePass.Text = "nueva1"
        dlg.ChngPassword("dos")
        Assert.Equal("Contraseña Equivocada!!", dlg.ErrorProvider1.GetError(dlg.txbOldPass))
        dlg.txbOldPass.Text = "123456"
        CloseNextMessageBox()
        dlg.ChngPassword("dos")

        Dim rows = Query("SELECT username, password FROM swagger ORDER BY id").Rows
        Assert.Equal({"dos", "tres"}, rows.Cast(Of DataRow).Select(Function(r) r("username").ToString))
        Assert.True(SimpleHash.VerifyHash("nueva1", "SHA256", rows(0)("password").ToString))
        Assert.True(SimpleHash.VerifyHash("otra", "SHA256", rows(1)("password").ToString))

        Click(frm.BtnClearSwagger)
        Assert.Equal("", frm.TxbUserNameSwagger.Text)
        Assert.False(frm.BtnDelSwagger.Enabled)
    End Sub

    ' Swagger access control, models and document fields are saved into params and read back.
    <Fact>
    Sub SwaggerSettingsAreSavedAndReadBack()
        ' withJwt writes the JWT parameters so the whole params row can be saved; the save shows a
        ' message box that has to be closed.
        Dim frm = OpenApiFolder(withJwt:=True)
        frm.ChkAccessControl.Checked = True
        frm.ChkSwagModels.Checked = True
        frm.TxbSwaggerTitle.Text = "Mi API"
        frm.TxbSwaggerApiVersion.Text = "v2"
        frm.TxbSwaggerContactEmail.Text = "api@example.com"
        CloseNextMessageBox()
        Click(frm.BtnSaveCfg)
        Dim row = Query("SELECT swagAuth, swagModel, SwaggerTitle, SwaggerApiVersion, SwaggerContactEmail FROM params").Rows(0)
        Assert.Equal({1L, 1L, "Mi API", "v2", "api@example.com"}, row.ItemArray)

        frm.ChkSwagModels.Checked = False
        frm.GetSwaggModelBol()
        ' With models unchecked, GetSwaggModelBol sets mIntSwagModel to -1.
        Assert.Equal(-1, mIntSwagModel)
        frm.TxbSwaggerTitle.Text = ""
        ' ReadJWTSQLiteCfg refills the fields from params, so the cleared title comes back as "Mi
        ' API".
        frm.ReadJWTSQLiteCfg()
        Assert.Equal("Mi API", frm.TxbSwaggerTitle.Text)
        Assert.True(frm.ChkAccessControl.Checked)
        Assert.True(mBolSwagAuth)
    End Sub

    ' The tokens viewer, per user and for all, its filters and the reset.
    <Fact>
    Sub TokensViewerFiltersAndResets()
        Dim frm = OpenApiFolder()
        AddUser(frm, "uno", 0)
        AddUser(frm, "dos", 0)
        ' The rows are (user 1, status 1), (user 1, status 0) and (user 2, status 1); the expected
        ' counts below follow from them.
        For Each t In {({1, 1}), ({1, 0}), ({2, 1})}
            Exec("INSERT INTO tokens (userid, ipaddr, refresh_token, status) VALUES (@p0, @p1, @p2, @p3)", t(0), "127.0.0.1", "rt", t(1))
        Next

        ' FrmTokens(1) opens with ChkAll checked, so only the one status 1 token of user 1 is
        ' listed; unchecking it lists both of that user's tokens.
        Dim one As New FrmTokens(1)
        Raise(one, "OnLoad")
        Assert.Equal(1, one.DGVTokens.Rows.Count)
        Assert.Equal("uno", one.TxbUsername.Text)
        one.ChkAll.Checked = False
        Assert.Equal(2, one.DGVTokens.Rows.Count)
        ' ChkUtc changes only how dates are shown, not which rows are listed.
        one.ChkUtc.Checked = False
        Assert.Equal(2, one.DGVTokens.Rows.Count)

        ' FrmTokens(0) opens listing all three tokens; checking ChkAll keeps the two with status
        ' 1, and picking index 2 (dos) narrows that to one.
        Dim all As New FrmTokens(0)
        Raise(all, "OnLoad")
        Assert.Equal(3, all.DGVTokens.Rows.Count)
        all.ChkAll.Checked = True
        Assert.Equal(2, all.DGVTokens.Rows.Count)
        all.CboUsers.SelectedIndex = 2
        Assert.Equal("dos", all.TxbUsername.Text)
        Assert.Equal(1, all.DGVTokens.Rows.Count)

        ' The reset sets status 0 only on user 1's tokens; user 2's token stays at 1 until the
        ' reset made with index 0 covers every user.
        one.Reset_Tokens()
        Assert.Equal({0L, 0L, 1L}, Query("SELECT status FROM tokens ORDER BY id").Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())
        all.CboUsers.SelectedIndex = 0
        all.Reset_Tokens()
        Assert.Equal(0, Query("SELECT * FROM tokens WHERE status <> 0").Rows.Count)
    End Sub

    <Fact>
    Sub TokenDatesShowInLocalTimeOnlyWhenAsked()
        Dim frm As New FrmTokens(0)
        Dim stored As New DateTime(2026, 1, 2, 3, 4, 5, DateTimeKind.Unspecified)
        frm.ChkUtc.Checked = True
        Dim args As New DataGridViewCellFormattingEventArgs(0, 0, stored, GetType(Date), New DataGridViewCellStyle)
        ' Calling the protected OnCellFormatting runs the form's handler, which replaces
        ' args.Value.
        Raise(frm.DGVTokens, "OnCellFormatting", args)
        ' With ChkUtc checked, the stored value is treated as UTC and turned into local time; with
        ' it unchecked, the value keeps its Unspecified kind.
        Assert.Equal(DateTime.SpecifyKind(stored, DateTimeKind.Utc).ToLocalTime(), args.Value)
        Assert.Equal(DateTimeKind.Local, CDate(args.Value).Kind)
        frm.ChkUtc.Checked = False
        args = New DataGridViewCellFormattingEventArgs(0, 0, stored, GetType(Date), New DataGridViewCellStyle)
        Raise(frm.DGVTokens, "OnCellFormatting", args)
        Assert.Equal(DateTimeKind.Unspecified, CDate(args.Value).Kind)
    End Sub

    ' The cardex viewers show the validations and cardex_swagger tables.
    <Fact>
    Sub CardexViewersShowTheirTables()
        OpenApiFolder()
        AddCardexTokens("/order", "POST", 401, "Unauthorized", "127.0.0.1", "")
        Exec("INSERT INTO cardex_swagger (username, ipaddr, status, statusMsg, requestUri) VALUES (@p0, @p1, @p2, @p3, @p4)", "docs", "127.0.0.1", 200, "OK", "/swagger")
        ' Type 0 shows the validations table and type 1 shows cardex_swagger.
        Dim validations As New FrmValidaciones(0)
        Raise(validations, "OnLoad")
        Assert.Equal(1, validations.DGVTokens.Rows.Count)
        Assert.Equal("/order", validations.DGVTokens.Rows(0).Cells("requestUri").Value)
        Dim swagger As New FrmValidaciones(1)
        Raise(swagger, "OnLoad")
        Assert.Equal("docs", swagger.DGVTokens.Rows(0).Cells("username").Value)
    End Sub

    ' "Reiniciar IIS" runs iisreset, shows its output and closes after the countdown.
    <Fact>
    Sub IisResetOutputIsShownThenTheFormCloses()
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs up from the test's bin folder until a folder contains stubs, then puts
        ' stubs/iisreset/bin first on PATH so that is the iisreset the form starts.
        While Not Directory.Exists(Path.Combine(dir, "stubs"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Environment.SetEnvironmentVariable("PATH", Path.Combine(dir, "stubs", "iisreset", "bin") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim text = RunIisReset()
        Assert.Contains("successfully restarted", text)
        ' The countdown shows dots before each number, one fewer at each step, before the form
        ' closes.
        Assert.Contains(".....5....4...3..2.1", text)

        ' Every line of the error stream is shown, the first one too.
        Dim errors = Path.Combine(Path.GetTempPath(), "iis_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(errors)
        ' This script writes two lines to the error stream, and both must appear with the "Error:
        ' " prefix; chmod makes it runnable, and its folder is put before the earlier one on PATH.
        File.WriteAllText(Path.Combine(errors, "iisreset.exe"), "#!/bin/sh" & vbLf & "echo uno >&2" & vbLf & "echo dos >&2" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(errors, "iisreset.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", errors & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        text = RunIisReset()
        Assert.Contains("Error: uno", text)
        Assert.Contains("Error: dos", text)
    End Sub

    ''' <summary>Shows FrmIIS until it closes by itself; gives its text.</summary>
    Private Function RunIisReset() As String
        Dim frm As New FrmIIS
        Dim text As String = ""
        ' The text is captured when the form starts closing, while txtConsole can still be read.
        AddHandler frm.FormClosing, Sub() text = frm.txtConsole.Text
        frm.Show()
        ' DoEvents lets the form's timers and output handlers run; after 30 seconds the loop gives
        ' up and returns whatever text was captured, or "" if the form never closed.
        Dim until = DateTime.Now.AddSeconds(30)
        While frm.Visible AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return text
    End Function

End Class
