' Configures a web API's deployment from a desktop form. It keeps the tool's own JSON settings
' file, the API's JWT parameters file, and the users, swagger and params tables of the API's
' SQLite database. At load the form reads the tool settings and asks for a login.
' ReadJWTSQLiteCfg, run from BtnRead or after a folder is picked, derives every file path and the
' connection string from mPathWEBAPI, reloads both user grids and the params flags, and fills the
' panels. Row clicks copy grid cells into the edit panels by column position, and the save,
' update, delete and reset buttons write back through parameterized SQLite commands before
' reloading a grid.
Imports System.Data.SQLite
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Xml
Imports Newtonsoft.Json
Imports Microsoft.Win32

Public Class FrmMain
    ''' <summary>
    ''' Copies of the six JWT settings, filled from JwtCfgData on load and from the text boxes
    ''' before saving. They hold text, so the expiry minutes are kept exactly as typed.
    ''' </summary>
    Private JWT_SECRET_KEY As String
    Private JWT_AUDIENCE_TOKEN As String
    Private JWT_ISSUER_TOKEN As String
    Private JWT_EXPIRE_MINUTES As String
    Private JWT_SQLITE_PASSWORD As String
    Private JWT_SQL_SERVER As String

    ''' <summary>
    ''' True when the JWT parameters JSON file exists at the path ReadJWTSQLiteCfg last derived. It
    ''' decides whether that file is read and whether BtnDefaultJWT is offered.
    ''' </summary>
    Private bolJWTConfigFile As Boolean

    ''' <summary>
    ''' Stays False until ReadJWTSQLiteCfg has finished loading, so the CheckedChanged handlers of
    ''' ChkAccessControl and ChkSwagModels only write to params for changes the user makes
    ''' afterwards.
    ''' </summary>
    Private bolR As Boolean
    ''' <summary>
    ''' Order matters here. The web config panel is locked before ReadCFGData fills the tool
    ''' settings, and UserLogin runs after it because it checks the password hash that ReadCFGData
    ''' loaded into strPath's companion strPassword. Setting TxbPath raises TxbPath_TextChanged,
    ''' which copies the path into strPath and mPathWEBAPI. The database is not opened here, so the
    ''' grids stay empty until ReadJWTSQLiteCfg runs.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' CodeBase is a file URI; Uri.LocalPath turns it into a disk path, and GetDirectoryName
        ' then drops the executable name to leave its folder.
        CurrentDir = New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath
        CurrentDir = Path.GetDirectoryName(CurrentDir)
        CurrentDirApi = CurrentDir
        ' Uses whatever mPathWEBAPI holds at this point, before ReadCFGData assigns it from the
        ' settings file.
        Directory.CreateDirectory(mPathWEBAPI & "Cfg")
        Call GrpWebCfgEnabled(False)
        Call ReadCFGData()
        Call UserLogin()

        TxbPath.Text = strPath


        ' Only Add New is usable until a row is picked or a new entry is started, and the edit
        ' boxes are disabled as well.
        BtnAddNew.Enabled = True
        BtnUpdate.Enabled = False
        BtnSaveUsr.Enabled = False
        BtnDel.Enabled = False
        BtnResetPass.Enabled = False
        BtnTokens.Enabled = False
        BtnChangePass.Enabled = False
        Call TxbSta(GrpBoxUsers.Controls, False)

        BtnAddNewSwagger.Enabled = True
        BtnSaveSwagger.Enabled = False
        BtnDelSwagger.Enabled = False
        BtnResetPassSwagger.Enabled = False
        BtnChangePassSwagger.Enabled = False
        Call TxbSta(GrpSwaggerUsers.Controls, False)

        ' These two check boxes write to params when changed, so they stay disabled until
        ' ReadJWTSQLiteCfg has loaded their values.
        ChkAccessControl.Enabled = False
        ChkSwagModels.Enabled = False


    End Sub

    ''' <summary>
    ''' Reloads DgvUsers with every row and column of the users table. If the database file is
    ''' missing, the grid is left as it was, and any read error is swallowed without a message.
    ''' </summary>
    Sub Getusers()
        Dim dt As New DataTable

        Try
            If File.Exists(mStrSQLiteDBFile) Then
                Try
                    Dim strSQL As String

                    strSQL = "SELECT * from users;"
                    Using mySqlConn As New SQLiteConnection(strSQLiteConnString)
                        Dim mySqlDataAdapter As New SQLiteDataAdapter(strSQL, mySqlConn)
                        mySqlDataAdapter.Fill(dt)
                        ' The binding is cleared and the grid formatted before the new table is
                        ' bound, so the RowTemplate settings apply to the rows the binding
                        ' creates. The second dgvFormat call sizes and hides the columns the
                        ' binding has just generated, which do not exist during the first call.
                        DgvUsers.DataSource = Nothing
                        Call dgvFormat(DgvUsers)
                        DgvUsers.DataSource = dt
                        Call dgvFormat(DgvUsers)
                    End Using
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same steps as Getusers, applied to the swagger table and DgvUsersSw, with the same two-pass
    ''' formatting and silent failure.
    ''' </summary>
    Sub GetusersSwagger()
        Dim dt As New DataTable

        Try
            If File.Exists(mStrSQLiteDBFile) Then
                Try
                    Dim strSQL As String

                    strSQL = "SELECT * from swagger;"
                    Using mySqlConn As New SQLiteConnection(strSQLiteConnString)
                        Dim mySqlDataAdapter As New SQLiteDataAdapter(strSQL, mySqlConn)
                        mySqlDataAdapter.Fill(dt)
                        DgvUsersSw.DataSource = Nothing
                        Call dgvFormat(DgvUsersSw)
                        DgvUsersSw.DataSource = dt
                        Call dgvFormat(DgvUsersSw)
                    End Using
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the value attribute of an appSettings add element from Web.config in the folder
    ''' strPath. Any failure returns the text Error reading key: followed by the key instead of
    ''' throwing. Failures include a missing file, a missing key (el is Nothing, so GetAttribute
    ''' throws), or a key containing an apostrophe that breaks the XPath.
    ''' </summary>
    Function ReadWeb_config(ByVal key As String) As String

        Dim ReadValue As String

        Try
            Dim xmlDoc As New XmlDocument()
            xmlDoc.Load(strPath & "\Web.config")

            Dim appsettingsNode As XmlNode = xmlDoc.SelectSingleNode("//appSettings")

            ' The path begins with //, so it searches the whole document rather than only below
            ' appSettings. The first add element with that key anywhere is used; appsettingsNode
            ' only has to exist.
            Dim el As XmlElement = TryCast(appsettingsNode.SelectSingleNode(String.Format("//add[@key='{0}']", key)), XmlElement)

            ReadValue = el.GetAttribute("value")

        Catch ex As Exception
            ReadValue = "Error reading key: " & key

        End Try

        Return ReadValue
    End Function

    ''' <summary>
    ''' Sets the value attribute of every appSettings add element whose key matches, then saves
    ''' Web.config even when none matched. The Load call sits outside the Try, so a missing or
    ''' malformed file throws to the caller. A matching element with no value attribute throws
    ''' inside the Try and is shown in a message box.
    ''' </summary>
    Sub SetWebConfigValue(ByVal KeyToSet As String, ByVal Value As String)
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(strPath & "\Web.config")
        If xmlDoc Is Nothing Then Exit Sub
        Try
            ' Each setting is an <add key="..." value="..."/> element of appSettings.
            Dim NewNode As XmlNode = xmlDoc.SelectSingleNode("//appSettings")
            If NewNode IsNot Nothing Then
                For Each xn As XmlNode In NewNode
                    ' Comments and other child nodes have no Attributes collection, so the
                    ' null-conditional operators yield Nothing and those nodes are passed over for
                    ' any non-empty key.
                    If xn.Attributes?("key")?.Value = KeyToSet Then
                        xn.Attributes("value").Value = Value
                    End If
                Next
                xmlDoc.Save(strPath & "\Web.config")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Shows a folder picker and returns the chosen folder with a trailing backslash, so callers
    ''' can append Cfg or Data directly. On Cancel it returns strP unchanged, and on any exception
    ''' it returns Nothing. Explorer's Hidden setting for the current user is switched to 1 while
    ''' the dialog is open so hidden folders can be picked. The earlier value, kept in dfSt, is
    ''' written back afterwards only when it was changed.
    ''' </summary>
    Function GetAPIFolder(ByVal strP As String) As String

        Try
            Dim bolOculto As Boolean

            bolOculto = False
            Dim dfSt As Integer
            ' se pone visible
            Dim regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
            ' A missing Hidden value reads as 0. If the key itself is missing, OpenSubKey returns
            ' Nothing and the next line throws into the Catch.
            Dim nrr As Integer = regKey.GetValue("Hidden", 0)
            If nrr <> 1 Then
                dfSt = nrr
                nrr = 1
                regKey.SetValue("Hidden", nrr)
                bolOculto = True
            End If
            regKey.Close()

            ' obtiene carpeta
            Dim initPath As String = strP

            ' For strings VB treats Nothing and the empty string as equal, so the three tests
            ' catch the same case. An empty start path falls back to the root of the system drive,
            ' for example C:\.
            If strP = Nothing Or strP = String.Empty Or strP = "" Then
                initPath = Path.GetPathRoot(Environment.SystemDirectory)
            End If

            Dim fbd As New FolderBrowserDialog With {
            .RootFolder = Environment.SpecialFolder.MyComputer,
            .ShowNewFolderButton = False,
            .SelectedPath = initPath,
                .Description = "API Root Location"
            }

            Dim r As DialogResult = fbd.ShowDialog

            ' A folder browser closes with OK or Cancel; Yes is accepted too. Example: picking
            ' D:\Api returns D:\Api\.
            If r = Windows.Forms.DialogResult.OK Or r = DialogResult.Yes Then
                GetAPIFolder = fbd.SelectedPath & "\"
            Else
                GetAPIFolder = strP
            End If

            '' se pone oculto
            If bolOculto Then
                bolOculto = False
                regKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced", True)
                regKey.SetValue("Hidden", dfSt)
                regKey.Close()
            End If

        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Loads the tool settings JSON from strCfgFile into AppCfgData and copies its path, database
    ''' name, password hash, roles, last user and last run into module state, returning True on
    ''' success. When the file is missing, it writes defaults and calls itself to load them, yet
    ''' returns False, because the assignment after the recursive call runs last. Both branches end
    ''' by unbinding the two grids and clearing both user panels.
    ''' </summary>
    Function ReadCFGData() As Boolean

        If File.Exists(strCfgFile) Then

            Dim jsonCfgString As String

            Try
                ' lee archivo 
                jsonCfgString = File.ReadAllText(strCfgFile)

                AppCfgData = JsonConvert.DeserializeObject(Of CfgData)(jsonCfgString)

                strPath = AppCfgData.Path
                strDBFile = AppCfgData.DBFile

                strPassword = AppCfgData.Password
                lstRoles = AppCfgData.Roles

                strLastUser = AppCfgData.LastUser
                datetimeLastRun = AppCfgData.LastRun

                ' The JWT boxes are emptied here; only ReadJWTSQLiteCfg fills them again.
                TxbSQLitePassword.Text = String.Empty
                TxbAudienceToken.Text = String.Empty
                TxbExpireMinutes.Text = String.Empty
                TxbIssuerToken.Text = String.Empty
                TxbSecretKey.Text = String.Empty
                TxbSQLServer.Text = String.Empty

                ' mPathWEBAPI follows the saved path, so every path later built from it, such as
                ' the Cfg folder, changes with the settings file.
                mPathWEBAPI = strPath

                ReadCFGData = True


            Catch ex As Exception
                ReadCFGData = False

            End Try

        Else
            'no exite por lo que se crea uno nuevo
            Try
                ' The list order fixes the CboRoles order. CboRoles_SelectedIndexChanged maps
                ' these names to role ids 1, 2, 3, 4 and 9.
                lstRoles.Clear()
                lstRoles.Add("readonly")
                lstRoles.Add("users")
                lstRoles.Add("reports")
                lstRoles.Add("mods")
                lstRoles.Add("admins")

                AppCfgData.Path = mPathWEBAPI
                AppCfgData.DBFile = mStrSQLiteDBFileName
                ' The tool's own login password starts as the hash of the same fixed default that
                ' new API users receive.
                AppCfgData.Password = SimpleHash.ComputeHash("123456", "SHA256", Nothing)
                AppCfgData.LastRun = Date.Now
                AppCfgData.Roles = lstRoles
                AppCfgData.LastUser = "admin"

                Dim jsonCfgString As String = JsonConvert.SerializeObject(AppCfgData, Newtonsoft.Json.Formatting.Indented)

                Using text As StreamWriter = New StreamWriter(strCfgFile, False)
                    text.WriteLine(jsonCfgString)
                End Using

                ' The recursive call now finds the file and takes the first branch.
                ReadCFGData()

            Catch ex As Exception
                ' If the defaults cannot be written, the application is asked to exit.
                Application.Exit()
            End Try

            ReadCFGData = False

        End If

        DgvUsers.DataSource = Nothing
        DgvUsersSw.DataSource = Nothing

        Call Clrdata(GrpBoxUsers.Controls)
        Call Clrdata(GrpSwaggerUsers.Controls)
    End Function

    ''' <summary>
    ''' Picking a folder sets TxbPath, whose TextChanged handler updates strPath and mPathWEBAPI
    ''' before SaveCFGData stores them. ReadCFGData then reloads the settings and clears the panels,
    ''' and ReadJWTSQLiteCfg rebuilds the file paths and connection string from the new folder and
    ''' reloads everything. Cancelling the dialog keeps the old path but still runs all three steps.
    ''' </summary>
    Private Sub BtnGetPath_Click(sender As Object, e As EventArgs) Handles BtnGetPath.Click

        TxbPath.Text = GetAPIFolder(TxbPath.Text)

        Call SaveCFGData()
        Call ReadCFGData()

        Call ReadJWTSQLiteCfg()
    End Sub

    ''' <summary>
    ''' Every edit, whether typed or set by code, moves the API root at once, so paths built
    ''' afterwards use the new text.
    ''' </summary>
    Private Sub TxbPath_TextChanged(sender As Object, e As EventArgs) Handles TxbPath.TextChanged

        strPath = TxbPath.Text

        mPathWEBAPI = strPath

    End Sub

    ''' <summary>
    ''' The settings, including the path, are saved on every close.
    ''' </summary>
    Private Sub FrmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call SaveCFGData()
    End Sub

    ''' <summary>
    ''' Locks or unlocks the JWT panel's text boxes and buttons and the three flag check boxes.
    ''' While locked, the secret key and SQLite password are masked. BtnDefaultJWT is set last, so
    ''' it follows bolJWTConfigFile rather than bolV and is offered only while no JWT parameters
    ''' file exists.
    ''' </summary>
    Sub GrpWebCfgEnabled(ByVal bolV As Boolean)
        For Each ctl As Control In GrpBoxWebConfig.Controls
            If TypeOf ctl Is TextBox Then
                ctl.Enabled = bolV
            ElseIf TypeOf ctl Is Button Then
                ctl.Enabled = bolV
            End If
        Next

        ChkDebug.Enabled = bolV
        ChkUsers.Enabled = bolV
        ChkDebugLog.Enabled = bolV

        If bolV Then
            TxbSecretKey.UseSystemPasswordChar = False
            TxbSQLitePassword.UseSystemPasswordChar = False
        Else
            TxbSecretKey.UseSystemPasswordChar = True
            TxbSQLitePassword.UseSystemPasswordChar = True
        End If

        BtnDefaultJWT.Enabled = Not bolJWTConfigFile
    End Sub
    ''' <summary>
    ''' Saves the JWT panel in two independent steps: the six text boxes go to the JWT parameters
    ''' JSON file, then the three flag check boxes go to row 1 of params. Each step has its own Try,
    ''' so a failed file write still lets the database update run. The file path comes from
    ''' mStrJWTParametersFile, which ReadJWTSQLiteCfg sets, so that method must have run first.
    ''' </summary>
    Sub SaveJWTJsonCFG()

        Try

            ' CInt of a CheckState gives 0 for unchecked, 1 for checked and 2 for indeterminate;
            ' these numbers are what params receives.
            mBolDebugWebApi = CInt(ChkDebug.CheckState)
            mBolAuthUsers = CInt(ChkUsers.CheckState)
            mBolDebugLog = CInt(ChkDebugLog.CheckState)

            JWT_SQLITE_PASSWORD = TxbSQLitePassword.Text
            JWT_AUDIENCE_TOKEN = TxbAudienceToken.Text
            JWT_EXPIRE_MINUTES = TxbExpireMinutes.Text
            JWT_ISSUER_TOKEN = TxbIssuerToken.Text
            JWT_SECRET_KEY = TxbSecretKey.Text
            JWT_SQL_SERVER = TxbSQLServer.Text

            Dim jsonCfgString As String


            JwtCfgData.JWT_AUDIENCE_TOKEN = JWT_AUDIENCE_TOKEN
            JwtCfgData.JWT_EXPIRE_MINUTES = JWT_EXPIRE_MINUTES
            JwtCfgData.JWT_ISSUER_TOKEN = JWT_ISSUER_TOKEN
            JwtCfgData.JWT_SECRET_KEY = JWT_SECRET_KEY
            JwtCfgData.JWT_SQLITE_PASSWORD = JWT_SQLITE_PASSWORD
            JwtCfgData.JWT_SQL_SERVER = JWT_SQL_SERVER

            jsonCfgString = JsonConvert.SerializeObject(JwtCfgData, Newtonsoft.Json.Formatting.Indented)

            Try
                Directory.CreateDirectory(mPathWEBAPI & "Cfg")

                Using text As StreamWriter = New StreamWriter(mStrJWTParametersFile, False)
                    text.WriteLine(jsonCfgString)
                End Using

                ' Unchecking ChkWebCfg locks and masks the panel again through its CheckedChanged
                ' handler. ReadCFGData then empties the JWT boxes and both user panels.
                ChkWebCfg.Checked = False

                Call ReadCFGData()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try


            '' debug

            Dim cmd = New SQLiteCommand()
            Try
                Dim sqlQuery As String


                Dim sqlite_conn As SQLiteConnection

                ' Only row 1 of params is changed; a database without that row is left as it is,
                ' with no error.
                sqlQuery = "UPDATE params Set debug = @bol, userAuth = @auth, debugLog = @debugLog WHERE id = 1;"

                sqlite_conn = New SQLiteConnection()
                sqlite_conn.ConnectionString = strSQLiteConnString
                sqlite_conn.Open()
                cmd.Connection = sqlite_conn
                cmd.CommandText = sqlQuery
                cmd.Parameters.Add("@bol", DbType.Int32)
                cmd.Parameters("@bol").Value = mBolDebugWebApi
                cmd.Parameters.Add("@auth", DbType.Int32)
                cmd.Parameters("@auth").Value = mBolAuthUsers
                cmd.Parameters.Add("@debugLog", DbType.Int32)
                cmd.Parameters("@debugLog").Value = mBolDebugLog
                cmd.ExecuteNonQuery()

                ' se cierra conexion
                sqlite_conn.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                cmd.Connection?.Close()
            End Try


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the six JWT text boxes into the Web.config appSettings. Each SetWebConfigValue call
    ''' loads and saves the file again. An exception thrown by its Load ends the sequence here
    ''' silently, leaving the earlier keys written and the rest unchanged.
    ''' </summary>
    Sub SaveWebConfig()

        Try

            JWT_SQLITE_PASSWORD = TxbSQLitePassword.Text
            JWT_AUDIENCE_TOKEN = TxbAudienceToken.Text
            JWT_EXPIRE_MINUTES = TxbExpireMinutes.Text
            JWT_ISSUER_TOKEN = TxbIssuerToken.Text
            JWT_SECRET_KEY = TxbSecretKey.Text
            JWT_SQL_SERVER = TxbSQLServer.Text

            SetWebConfigValue("JWT_SQLITE_PASSWORD", JWT_SQLITE_PASSWORD)
            SetWebConfigValue("JWT_AUDIENCE_TOKEN", JWT_AUDIENCE_TOKEN)
            SetWebConfigValue("JWT_EXPIRE_MINUTES", JWT_EXPIRE_MINUTES)
            SetWebConfigValue("JWT_ISSUER_TOKEN", JWT_ISSUER_TOKEN)
            SetWebConfigValue("JWT_SECRET_KEY", JWT_SECRET_KEY)
            SetWebConfigValue("JWT_SQL_SERVER", JWT_SQL_SERVER)


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The check box acts as an edit switch for the JWT panel.
    ''' </summary>
    Private Sub ChkWebCfg_CheckedChanged(sender As Object, e As EventArgs) Handles ChkWebCfg.CheckedChanged
        Call GrpWebCfgEnabled(ChkWebCfg.Checked)
    End Sub

    Private Sub BtnSaveJwt_Click(sender As Object, e As EventArgs) Handles BtnSaveJwt.Click
        Call SaveJWTJsonCFG()
    End Sub

    ''' <summary>
    ''' Applies a fixed read-only, single-row-selection look to a grid, then adjusts columns by
    ''' lower-cased name. id, username, email and status get fixed widths, and status is headed st.
    ''' password, email, role, lastaccess, laststatus, lastipaddr and roleid are hidden. Unlisted
    ''' names keep their automatic settings, and on an unbound grid only the grid-level settings
    ''' take effect. Any error is swallowed.
    ''' </summary>
    Sub dgvFormat(ByVal dgv As DataGridView)

        Try
            dgv.ReadOnly = True
            dgv.AllowUserToAddRows = False
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgv.MultiSelect = False
            dgv.AllowUserToResizeColumns = True
            dgv.AllowUserToResizeRows = False
            dgv.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            dgv.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            dgv.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            dgv.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            ' RowTemplate applies only to rows created later, which is why callers run this before
            ' binding as well as after it.
            dgv.RowTemplate.ReadOnly = False
            dgv.RowTemplate.Height = 20
            dgv.RowTemplate.Resizable = DataGridViewTriState.False
            dgv.RowsDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv.RowsDefaultCellStyle.Font = New Font("Consolas", 8, FontStyle.Regular)
            dgv.RowHeadersDefaultCellStyle.Font = New Font("Consolas", 8, FontStyle.Regular)
            dgv.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv.RowHeadersVisible = False
            dgv.RowHeadersWidth = 55
            dgv.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgv.ColumnHeadersVisible = True

            ' Alternate rows are tinted so that neighbouring records stand apart.
            Dim dgvCellStyle As New DataGridViewCellStyle
            dgvCellStyle.BackColor = Color.GreenYellow
            dgv.AlternatingRowsDefaultCellStyle = dgvCellStyle

            For Each col As DataGridViewColumn In dgv.Columns

                If col.Name.ToLower = "id" Then
                    col.Width = 30
                End If

                If col.Name.ToLower = "username" Then
                    col.Width = 85
                End If

                If col.Name.ToLower = "email" Then
                    col.Width = 120
                End If

                If col.Name.ToLower = "status" Then
                    col.Width = 20
                End If

                If col.Name.ToLower = "status" Then
                    col.HeaderText = "st"
                End If

                If col.Name.ToLower = "password" Then
                    col.Visible = False
                End If

                If col.Name.ToLower = "email" Then
                    col.Visible = False
                End If

                If col.Name.ToLower = "role" Then
                    col.Visible = False
                End If

                If col.Name.ToLower = "lastaccess" Then
                    col.Visible = False
                End If

                If col.Name.ToLower = "laststatus" Then
                    col.Visible = False
                End If

                If col.Name.ToLower = "lastipaddr" Then
                    col.Visible = False
                End If

                If col.Name.ToLower = "roleid" Then
                    col.Visible = False
                End If
            Next
            ' Clearing the selection means no row is highlighted until the user clicks one.
            dgv.ClearSelection()
            dgv.Refresh()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtnDefaultJWT_Click(sender As Object, e As EventArgs) Handles BtnDefaultJWT.Click
        Call CreateDefaultJWTParameters()
    End Sub
    ''' <summary>
    ''' Writes a starter JWT parameters file. It sets the audience and issuer to a local address, a
    ''' fresh random secret from GenerateRandomBytesToHex(64), a placeholder SQLite password, and a
    ''' five-minute expiry. The server entry is this machine's host name plus a named instance and
    ''' port 1433. The Cfg and Data folders are created first. The file overwrites any earlier one
    ''' at mStrJWTParametersFile, so ReadJWTSQLiteCfg must have set that path.
    ''' </summary>
    Sub CreateDefaultJWTParameters()

        Try
            Directory.CreateDirectory(mPathWEBAPI & "Cfg")
            Directory.CreateDirectory(mPathWEBAPI & "Data")


            JwtCfgData.JWT_AUDIENCE_TOKEN = "https://localhost"
            JwtCfgData.JWT_ISSUER_TOKEN = "https://localhost"
            JwtCfgData.JWT_SECRET_KEY = GenerateRandomBytesToHex(64)
            JwtCfgData.JWT_SQLITE_PASSWORD = "YOUR_SQLITE_PASSWORD"
            JwtCfgData.JWT_SQL_SERVER = Dns.GetHostName() & "\SQLExpress,1433"
            JwtCfgData.JWT_EXPIRE_MINUTES = 5

            Dim jsonCfgString As String = JsonConvert.SerializeObject(JwtCfgData, Newtonsoft.Json.Formatting.Indented)

            Using text As StreamWriter = New StreamWriter(mStrJWTParametersFile, False)
                text.Write(jsonCfgString)
            End Using

            ' Shows the new values and disables this button, as opening the folder does.
            Call ReadJWTSQLiteCfg()

            Call Getusers()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the clicked users row into the edit panel by column position, so it relies on the
    ''' users table's column order. The positions are 0 id, 1 username, 2 name, 4 email, 5 role, 6
    ''' status, 7 last access, 8 last token status, 9 last address and 10 role id. A header click
    ''' (row -1) empties and disables the panel instead.
    ''' </summary>
    Private Sub DgvUsers_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvUsers.CellClick
        If e.RowIndex = -1 Then
            Call Clrdata(GrpBoxUsers.Controls)
            DgvUsers.ClearSelection()
            Call TxbSta(GrpBoxUsers.Controls, False)
            DgvUsers.ClearSelection()
            Return
        End If
        If DgvUsers.CurrentCell.RowIndex < 0 Then
            Return
        End If


        ' The id is shown zero-padded to five digits; for example, 42 becomes 00042, and
        ' BtnTokens_Click turns it back into 42 with CInt.
        TxbUserID.Text = DgvUsers.Rows(e.RowIndex).Cells(0).Value.ToString.PadLeft(5, "0"c)
        TxbUserName.Text = DgvUsers.Rows(e.RowIndex).Cells(1).Value.ToString
        TxbName.Text = DgvUsers.Rows(e.RowIndex).Cells(2).Value.ToString
        TxbEmail.Text = DgvUsers.Rows(e.RowIndex).Cells(4).Value.ToString

        Dim dtLastLogin As DateTime = CDate(DgvUsers.Rows(e.RowIndex).Cells(7).Value)
        LblLast.Text = "Ultimo Acceso: " & dtLastLogin.ToString("yyyy/MM/dd HH:mm:ss")
        LblStatus.Text = "Ultimo Tkn Status: " & DgvUsers.Rows(e.RowIndex).Cells(8).Value.ToString
        LblIpAddr.Text = "Ultimo IpAddr: " & DgvUsers.Rows(e.RowIndex).Cells(9).Value.ToString
        CboRoles.Text = DgvUsers.Rows(e.RowIndex).Cells(5).Value.ToString
        ' The status text is converted implicitly to a CheckState, so 0 unchecks the box and 1
        ' checks it.
        ChkStatus.CheckState = DgvUsers.Rows(e.RowIndex).Cells(6).Value.ToString
        TxbRolId.Text = DgvUsers.Rows(e.RowIndex).Cells(10).Value.ToString


        ' Every edit action is enabled except Save, which only Add New enables. The user name box
        ' is locked because SQLiteUpdateUser uses its text as the key.
        Call TxbSta(GrpBoxUsers.Controls, True)
        TxbUserName.Enabled = False
        BtnUpdate.Enabled = True
        BtnResetPass.Enabled = True
        BtnSaveUsr.Enabled = False
        BtnDel.Enabled = True
        BtnTokens.Enabled = True
        BtnChangePass.Enabled = True
        ErrorProvider1.Clear()

        mStrUsername = TxbUserName.Text.Trim

        TxbName.Select()

    End Sub

    ''' <summary>
    ''' Empties the given panel through ClearData. It also always resets the users panel's buttons
    ''' and labels to their idle state, whichever panel is passed, leaving only Add New enabled.
    ''' </summary>
    Sub Clrdata(ByVal ctlcol As Control.ControlCollection)
        ErrorProvider1.Clear()
        BtnAddNew.Enabled = True
        BtnUpdate.Enabled = False
        BtnResetPass.Enabled = False
        BtnSaveUsr.Enabled = False
        BtnDel.Enabled = False
        BtnTokens.Enabled = False
        BtnChangePass.Enabled = False
        LblLast.Text = String.Empty
        LblIpAddr.Text = String.Empty
        LblStatus.Text = String.Empty
        Call ClearData(ctlcol)
    End Sub

    ''' <summary>
    ''' Recursively empties text boxes and unchecks check boxes under the given collection, leaving
    ''' the three password entry boxes and TxbCurrentUser untouched; combo boxes keep their
    ''' selection. Unchecking a check box raises its CheckedChanged handler, which is why
    ''' ReadJWTSQLiteCfg clears bolR first. It ends by clearing the DgvUsers selection, whichever
    ''' panel it was given.
    ''' </summary>
    Sub ClearData(ByVal ctlcol As Control.ControlCollection)

        For Each ctl As Control In ctlcol
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).Name = "txbOldPass" Then
                    Continue For
                End If

                If CType(ctl, TextBox).Name = "txbNewPass" Then
                    Continue For
                End If

                If CType(ctl, TextBox).Name = "txbRetypePass" Then
                    Continue For
                End If

                If CType(ctl, TextBox).Name = "TxbCurrentUser" Then
                    Continue For
                End If
                CType(ctl, TextBox).Clear()
            ElseIf TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Checked = False
            Else
                ' A control's Controls collection is never Nothing, so every other control, such
                ' as a group box or panel, is searched. Those without children add nothing.
                If ctl.Controls IsNot Nothing OrElse ctl.Controls.Count <> 0 Then
                    Call ClearData(ctl.Controls)
                End If
            End If
        Next
        DgvUsers.ClearSelection()
    End Sub

    ''' <summary>
    ''' Recursively enables or disables the text boxes, combo boxes and check boxes under a
    ''' collection. It skips the password entry boxes, TxbPass, ChkAccessControl and ChkSwagModels.
    ''' Their enabled state is set elsewhere; for the two check boxes, that is FrmMain_Load and
    ''' ReadJWTSQLiteCfg.
    ''' </summary>
    Sub TxbSta(ByVal ctlcol As Control.ControlCollection, ByVal bol As Boolean)

        For Each ctl As Control In ctlcol
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).Name = "txbOldPass" Then
                    Continue For
                End If
                If CType(ctl, TextBox).Name = "txbNewPass" Then
                    Continue For
                End If
                If CType(ctl, TextBox).Name = "txbRetypePass" Then
                    Continue For
                End If
                If CType(ctl, TextBox).Name = "TxbPass" Then
                    Continue For
                End If

                CType(ctl, TextBox).Enabled = bol

            ElseIf TypeOf ctl Is ComboBox Then
                CType(ctl, ComboBox).Enabled = bol
            ElseIf TypeOf ctl Is CheckBox Then
                If CType(ctl, CheckBox).Name = "ChkAccessControl" Then
                    Continue For
                End If
                If CType(ctl, CheckBox).Name = "ChkSwagModels" Then
                    Continue For
                End If

                CType(ctl, CheckBox).Enabled = bol

            Else
                If ctl.Controls IsNot Nothing OrElse ctl.Controls.Count <> 0 Then
                    Call TxbSta(ctl.Controls, bol)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Empties and resets the users panel without disabling its boxes, since Clrdata does not call
    ''' TxbSta.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click
        Call Clrdata(GrpBoxUsers.Controls)
    End Sub

    ''' <summary>
    ''' Prepares the users panel for a new entry: boxes enabled and emptied, Save as the only write
    ''' action, status checked and the first role picked. CboRoles must already hold lstRoles, which
    ''' ReadJWTSQLiteCfg binds; setting SelectedIndex 0 on an empty list throws.
    ''' </summary>
    Private Sub BtnAddNew_Click(sender As Object, e As EventArgs) Handles BtnAddNew.Click
        Call TxbSta(GrpBoxUsers.Controls, True)
        Call ClearData(GrpBoxUsers.Controls)
        BtnUpdate.Enabled = False
        BtnSaveUsr.Enabled = True
        BtnDel.Enabled = False
        BtnResetPass.Enabled = False
        BtnTokens.Enabled = False
        BtnChangePass.Enabled = False
        LblLast.Text = String.Empty
        LblIpAddr.Text = String.Empty
        LblStatus.Text = String.Empty
        ChkStatus.Checked = True
        CboRoles.SelectedIndex = 0
        ' Setting the index raises CboRoles_SelectedIndexChanged. The id 1 is written here as
        ' well, matching readonly, the first role in the default list.
        TxbRolId.Text = "1"
        TxbUserName.Focus()
    End Sub

    ''' <summary>
    ''' The panel is reset and the grid reloaded only when the insert reports a new row id. On
    ''' failure, the typed values stay for correction.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSaveUsr.Click
        If SQLiteSaveUser() Then
            Call Clrdata(GrpBoxUsers.Controls)
            Call TxbSta(GrpBoxUsers.Controls, False)
            Call Getusers()
        End If
    End Sub

    ''' <summary>
    ''' Inserts the users panel as a new API user and returns True when SQLite reports a new row id
    ''' through last_insert_rowid in the same command. The user name is trimmed and lower-cased so
    ''' the lower(username) lookups in update, delete and reset match it. The password is always the
    ''' hash of the fixed default, passed through PrepMySQLString. A non-numeric role id or any
    ''' database error shows a message and returns False.
    ''' </summary>
    Function SQLiteSaveUser() As Boolean
        Dim cmd = New SQLiteCommand()
        Try
            Dim sqlQuery As String

            Dim sqlite_conn As SQLiteConnection

            sqlite_conn = New SQLiteConnection()
            sqlite_conn.ConnectionString = strSQLiteConnString
            sqlite_conn.Open()
            cmd.Connection = sqlite_conn

            sqlQuery = "
INSERT INTO users (username, name, password, email, role, status, roleId) VALUES
(@username, @name, @password, @email, @role, @status, @roleId);
select last_insert_rowid();"

            cmd.CommandText = sqlQuery
            cmd.Parameters.Add("@username", DbType.String)
            cmd.Parameters("@username").Value = TxbUserName.Text.Trim().ToLower()
            cmd.Parameters.Add("@name", DbType.String)
            cmd.Parameters("@name").Value = TxbName.Text.Trim()
            cmd.Parameters.Add("@password", DbType.String)
            cmd.Parameters("@password").Value = PrepMySQLString(SimpleHash.ComputeHash("123456", "SHA256", Nothing))
            cmd.Parameters.Add("@email", DbType.String)
            cmd.Parameters("@email").Value = TxbEmail.Text.Trim()
            cmd.Parameters.Add("@role", DbType.String)
            cmd.Parameters("@role").Value = CboRoles.Text
            cmd.Parameters.Add("@status", DbType.Int32)
            cmd.Parameters("@status").Value = CInt(ChkStatus.CheckState)
            cmd.Parameters.Add("@roleId", DbType.Int32)
            cmd.Parameters("@roleId").Value = CInt(TxbRolId.Text)
            ' ExecuteScalar returns the result of the final SELECT, the new rowid. For example, 15
            ' gives True, while 0 leaves the function's default of False.
            Dim conteo As Integer = Convert.ToInt32(cmd.ExecuteScalar())

            If conteo <> 0 Then
                SQLiteSaveUser = True
            End If

            ' se cierra conexion
            sqlite_conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            cmd.Connection?.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts a swagger user with the default password hash and returns True when a new row id
    ''' comes back. Unlike in the users table, status is bound as the text 0 or 1 rather than as an
    ''' integer.
    ''' </summary>
    Function SQLiteSaveUserSwagger() As Boolean
        Dim cmd = New SQLiteCommand()
        Try
            Dim sqlQuery As String

            Dim sqlite_conn As SQLiteConnection

            sqlite_conn = New SQLiteConnection()
            sqlite_conn.ConnectionString = strSQLiteConnString
            sqlite_conn.Open()
            cmd.Connection = sqlite_conn

            sqlQuery = "
INSERT INTO swagger (username, password, status) VALUES
(@username, @password, @status);
select last_insert_rowid();"

            cmd.CommandText = sqlQuery
            cmd.Parameters.Add("@username", DbType.String)
            cmd.Parameters("@username").Value = TxbUserNameSwagger.Text.Trim().ToLower()
            cmd.Parameters.Add("@password", DbType.String)
            cmd.Parameters("@password").Value = PrepMySQLString(SimpleHash.ComputeHash("123456", "SHA256", Nothing))
            cmd.Parameters.Add("@status", DbType.String)
            cmd.Parameters("@status").Value = CInt(ChkStatusSwagger.CheckState).ToString
            Dim conteo As Integer = Convert.ToInt32(cmd.ExecuteScalar())

            If conteo <> 0 Then
                SQLiteSaveUserSwagger = True
            End If

            ' se cierra conexion
            sqlite_conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            cmd.Connection?.Close()
        End Try
    End Function

    ''' <summary>
    ''' The panel is reset and the grid reloaded only after a successful update.
    ''' </summary>
    Private Sub BtnUpdate_Click(sender As Object, e As EventArgs) Handles BtnUpdate.Click
        If SQLiteUpdateUser(TxbUserName.Text.Trim) Then
            Call Clrdata(GrpBoxUsers.Controls)
            Call TxbSta(GrpBoxUsers.Controls, False)
            Call Getusers()
        End If
    End Sub
    ''' <summary>
    ''' Updates the name, email, role, status and role id of the user whose lower-cased name equals
    ''' strUser lower-cased. It returns True whenever the command runs, including when no row
    ''' matched. It returns False with a message on any error, such as an empty role id box.
    ''' </summary>
    Function SQLiteUpdateUser(ByVal strUser As String) As Boolean

        Dim cmd = New SQLiteCommand()

        Try
            Dim sqlQuery As String

            Dim sqlite_conn As SQLiteConnection

            sqlite_conn = New SQLiteConnection()
            sqlite_conn.ConnectionString = strSQLiteConnString
            sqlite_conn.Open()
            cmd.Connection = sqlite_conn
            sqlQuery = "UPDATE users Set name = @nombre,  email = @correo, role = @role, status = @status, roleid = @roleid WHERE lower(username) = @username;"


            cmd.CommandText = sqlQuery
            cmd.Parameters.Add("@nombre", DbType.String)
            cmd.Parameters("@nombre").Value = TxbName.Text.Trim
            cmd.Parameters.Add("@correo", DbType.String)
            cmd.Parameters("@correo").Value = TxbEmail.Text.Trim
            cmd.Parameters.Add("@role", DbType.String)
            cmd.Parameters("@role").Value = CboRoles.Text
            cmd.Parameters.Add("@status", DbType.Int32)
            cmd.Parameters("@status").Value = CInt(ChkStatus.CheckState)
            cmd.Parameters.Add("@roleid", DbType.Int32)
            cmd.Parameters("@roleid").Value = CInt(TxbRolId.Text)
            cmd.Parameters.Add("@username", DbType.String)
            cmd.Parameters("@username").Value = strUser.ToLower()

            cmd.ExecuteNonQuery()
            ' se cierra conexion
            sqlite_conn.Close()
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            cmd.Connection?.Close()
        End Try
    End Function

    ''' <summary>
    ''' Only an explicit Yes deletes the user; SQLiteDeleteUser reloads the grid itself.
    ''' </summary>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        Dim Resp As Integer = MessageBox.Show("Desea eliminar el usuario: " & TxbUserName.Text, "", MessageBoxButtons.YesNo)
        If Resp = DialogResult.Yes Then
            Call SQLiteDeleteUser(TxbUserName.Text)
        Else

        End If
    End Sub

    Private Sub BtnResetPass_Click(sender As Object, e As EventArgs) Handles BtnResetPass.Click
        Dim Resp As Integer = MessageBox.Show("Desea modificar la contraseña del usuario " & TxbUserName.Text & " a la contraseña por defecto (123456)?", "", MessageBoxButtons.YesNo)
        ' Any other answer leaves the password unchanged.
        If Resp = DialogResult.Yes Then
            Call SQLiteRemovePasswordUser(TxbUserName.Text)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Sets the named user's password to the hash of the fixed default, matching the name
    ''' case-insensitively. It then confirms with a message and reloads the grid.
    ''' </summary>
    Function SQLiteRemovePasswordUser(ByVal strUser As String) As Boolean
        Dim cmd = New SQLiteCommand()

        Try
            Dim sqlQuery As String

            Dim sqlite_conn As SQLiteConnection

            sqlite_conn = New SQLiteConnection()
            sqlite_conn.ConnectionString = strSQLiteConnString
            sqlite_conn.Open()
            cmd.Connection = sqlite_conn
            sqlQuery = "UPDATE users Set password = @password WHERE lower(username) = @username;"


            cmd.CommandText = sqlQuery
            cmd.Parameters.Add("@password", DbType.String)
            cmd.Parameters("@password").Value = PrepMySQLString(SimpleHash.ComputeHash("123456", "SHA256", Nothing))
            cmd.Parameters.Add("@username", DbType.String)
            cmd.Parameters("@username").Value = strUser.ToLower()

            cmd.ExecuteNonQuery()
            ' se cierra conexion
            sqlite_conn.Close()

            MsgBox("Contraseña de Usuario " & vbCrLf & vbCrLf & strUser & vbCrLf & vbCrLf & "Modificada a:" & vbCrLf & vbCrLf & "123456")
            Call Getusers()
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            cmd.Connection?.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes by lower-cased user name, so the match ignores case, and reloads the grid
    ''' afterwards. It returns True without checking that a row was removed.
    ''' </summary>
    Function SQLiteDeleteUser(ByVal strUser As String) As Boolean
        Dim cmd = New SQLiteCommand()

        Try
            Dim sqlQuery As String

            Dim sqlite_conn As SQLiteConnection

            sqlite_conn = New SQLiteConnection()
            sqlite_conn.ConnectionString = strSQLiteConnString
            sqlite_conn.Open()
            cmd.Connection = sqlite_conn
            sqlQuery = "DELETE FROM users WHERE lower(username) = @username;"


            cmd.CommandText = sqlQuery
            cmd.Parameters.Add("@username", DbType.String)
            cmd.Parameters("@username").Value = strUser.ToLower()
            cmd.ExecuteNonQuery()
            ' se cierra conexion
            sqlite_conn.Close()

            Call Getusers()
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        Finally
            cmd.Connection?.Close()
        End Try
    End Function

    Private Sub BtnChangePass_Click(sender As Object, e As EventArgs) Handles BtnChangePass.Click
        ' Type 0 changes the picked API user's password; BtnMainPassword_Click passes 1 for the
        ' tool's own password.
        Dim FrmChangePassWd As New FrmChgPassWd(0)
        FrmChangePassWd.ShowDialog()
        FrmChangePassWd.Dispose()
    End Sub
    ''' <summary>
    ''' Asks for the tool's own password up to three times before the main form is used; when the
    ''' stored hash verifies against an empty password, no login is asked. Each try shows FrmLogin
    ''' modally. A cancelled login (mBoolLoginData False), any exception, or a third wrong password
    ''' ends the program at once with End. Example: wrong, wrong, right exits the loop on i = 2
    ''' before the i = 2 check.
    ''' </summary>
    Sub UserLogin()

        Try
            ' si no existe usuario inicial se le asigna admni
            If strLastUser = Nothing Then
                strLastUser = "admin"

            End If

            ' variable contiene el nombre del ultimo usuario   necesario para extraer grilla
            mLastUser = strLastUser

            '' si no hay clave asignada en la base de datos
            If SimpleHash.VerifyHash("", "SHA256", strPassword) Then
                Exit Sub
            End If

            ' hay clave
            For i = 0 To 2

                Dim frmLog As New FrmLogin()
                frmLog.ShowDialog()
                frmLog.Dispose()

                If mBoolLoginData = False Then
                    End
                End If


                ' mStrPassword holds what was typed in the login form. It is checked against the
                ' stored hash from the settings file, not against the database.
                If SimpleHash.VerifyHash(mStrPassword, "SHA256", strPassword) Then


                    Exit For
                Else
                    ' The reason code in mFlgUser picks the message; 0 shows none but still counts
                    ' as a failed try.
                    Select Case mFlgUser
                        Case 0

                        Case 1
                            MsgBox("Error en contraseña!", vbExclamation)

                        Case 2
                            MsgBox("Usuario no existe!", vbExclamation)

                        Case 3
                            MsgBox("Error en lectura de usuarios", vbCritical)

                    End Select

                End If

                If i = 2 Then
                    End
                End If

            Next

        Catch ex As Exception


            End

        End Try

    End Sub

    Private Sub BtnMainPassword_Click(sender As Object, e As EventArgs) Handles BtnMainPassword.Click
        Dim frm As New FrmChgPassWd(1)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' CInt turns the padded id back into a number; for example, 00042 becomes 42. The button is
    ''' enabled only after a users row is clicked, so the box is filled by then.
    ''' </summary>
    Private Sub BtnTokens_Click(sender As Object, e As EventArgs) Handles BtnTokens.Click
        Dim frm As New FrmTokens(CInt(TxbUserID.Text))
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BtnTokensAll_Click(sender As Object, e As EventArgs) Handles BtnTokensAll.Click
        Dim frm As New FrmTokens(0)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BtnValidations_Click(sender As Object, e As EventArgs) Handles BtnValidations.Click
        ' FrmValidaciones lists the validations table for 0, and cardex_swagger for 1 from
        ' BtnSwagger_Click.
        Dim frm As New FrmValidaciones(0)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub BtnSwagger_Click(sender As Object, e As EventArgs) Handles BtnSwagger.Click
        Dim frm As New FrmValidaciones(1)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Readies the swagger panel for a new entry, with Save as the only enabled write action among
    ''' its buttons.
    ''' </summary>
    Private Sub BtnAddNewSwagger_Click(sender As Object, e As EventArgs) Handles BtnAddNewSwagger.Click
        Call TxbSta(GrpSwaggerUsers.Controls, True)
        Call ClearData(GrpSwaggerUsers.Controls)
        BtnSaveSwagger.Enabled = True
        BtnDelSwagger.Enabled = False
        BtnResetPassSwagger.Enabled = False
        BtnChangePassSwagger.Enabled = False
        LblLastSwagger.Text = String.Empty
        LblIpAddrSwagger.Text = String.Empty
        LblStatusSwagger.Text = String.Empty
        ChkStatusSwagger.Checked = True
        TxbUserNameSwagger.Focus()
    End Sub

    ''' <summary>
    ''' After a save, both params flags are reread into module state before the grid is reloaded.
    ''' </summary>
    Private Sub BtnSaveSwagger_Click(sender As Object, e As EventArgs) Handles BtnSaveSwagger.Click
        If SQLiteSaveUserSwagger() Then
            Call Clrdata(GrpSwaggerUsers.Controls)
            Call TxbSta(GrpSwaggerUsers.Controls, False)
            Call GetSwaggBol()
            Call GetSwaggModelBol()
            Call GetusersSwagger()
        End If
    End Sub

    ''' <summary>
    ''' Deletes by the numeric id in TxbUserIDSwagger, not by name.
    ''' </summary>
    Private Sub BtnDelSwagger_Click(sender As Object, e As EventArgs) Handles BtnDelSwagger.Click
        If MessageBox.Show("Desea eliminar el usuario: " & TxbUserNameSwagger.Text, "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Call SQLiteDeleteUserSwagger(TxbUserIDSwagger.Text)
        End If
    End Sub

    Private Sub BtnResetPassSwagger_Click(sender As Object, e As EventArgs) Handles BtnResetPassSwagger.Click
        If MessageBox.Show("Desea modificar la contraseña del usuario " & TxbUserNameSwagger.Text & " a la contraseña por defecto (123456)?", "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Call SQLiteRemovePasswordUserSwagger(TxbUserIDSwagger.Text)
        End If
    End Sub

    ''' <summary>
    ''' Removes the swagger row with the given id and reloads the grid. The Using block closes the
    ''' connection on every path. A non-numeric id fails in CInt and is shown in a message.
    ''' </summary>
    Function SQLiteDeleteUserSwagger(ByVal strId As String) As Boolean
        Try
            Using sqlite_conn As New SQLiteConnection(strSQLiteConnString), cmd As New SQLiteCommand("DELETE FROM swagger WHERE id = @id;", sqlite_conn)
                sqlite_conn.Open()
                cmd.Parameters.AddWithValue("@id", CInt(strId))
                cmd.ExecuteNonQuery()
            End Using
            Call GetusersSwagger()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resets a swagger user's password to the hash of the fixed default, selected by id, and
    ''' reports the change under the name shown in TxbUserNameSwagger.
    ''' </summary>
    Function SQLiteRemovePasswordUserSwagger(ByVal strId As String) As Boolean
        Try
            Using sqlite_conn As New SQLiteConnection(strSQLiteConnString), cmd As New SQLiteCommand("UPDATE swagger SET password = @password WHERE id = @id;", sqlite_conn)
                sqlite_conn.Open()
                cmd.Parameters.AddWithValue("@password", PrepMySQLString(SimpleHash.ComputeHash("123456", "SHA256", Nothing)))
                cmd.Parameters.AddWithValue("@id", CInt(strId))
                cmd.ExecuteNonQuery()
            End Using
            MsgBox("Contraseña de Usuario " & vbCrLf & vbCrLf & TxbUserNameSwagger.Text & vbCrLf & vbCrLf & "Modificada a:" & vbCrLf & vbCrLf & "123456")
            Call GetusersSwagger()
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Type 2 selects a swagger user, identified by id. The name is put into the dialog's
    ''' TxbCurrentUser before it opens.
    ''' </summary>
    Private Sub BtnChangePassSwagger_Click(sender As Object, e As EventArgs) Handles BtnChangePassSwagger.Click
        Dim frm As New FrmChgPassWd(2, TxbUserIDSwagger.Text)
        frm.TxbCurrentUser.Text = TxbUserNameSwagger.Text
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Mirrors Clrdata for the swagger panel, resetting that panel's own buttons and labels. It
    ''' leaves the users panel alone, apart from ClearData's clearing of the DgvUsers selection.
    ''' </summary>
    Private Sub BtnClearSwagger_Click(sender As Object, e As EventArgs) Handles BtnClearSwagger.Click
        ErrorProvider1.Clear()
        BtnAddNewSwagger.Enabled = True
        BtnSaveSwagger.Enabled = False
        BtnDelSwagger.Enabled = False
        BtnResetPassSwagger.Enabled = False
        BtnChangePassSwagger.Enabled = False
        LblLastSwagger.Text = String.Empty
        LblIpAddrSwagger.Text = String.Empty
        LblStatusSwagger.Text = String.Empty
        Call ClearData(GrpSwaggerUsers.Controls)
        DgvUsersSw.ClearSelection()
    End Sub

    Private Sub ChkAccessControl_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAccessControl.CheckedChanged
        ' As in ChkSwagModels_CheckedChanged, nothing is written while ReadJWTSQLiteCfg loads.
        If Not bolR Then Return

        Dim cmd = New SQLiteCommand()

        Try
            Dim sqlQuery As String
            Dim sqlite_conn As SQLiteConnection

            sqlite_conn = New SQLiteConnection()
            sqlite_conn.ConnectionString = strSQLiteConnString
            sqlite_conn.Open()
            cmd.Connection = sqlite_conn
            sqlQuery = "UPDATE params Set swagAuth = @bol WHERE id = 1;"


            cmd.CommandText = sqlQuery

            cmd.Parameters.Add("@bol", DbType.Int32)
            ' CheckState is stored as its number in swagAuth. GetSwaggBol reads it back with
            ' CBool, so any non-zero value counts as on.
            cmd.Parameters("@bol").Value = ChkAccessControl.CheckState

            cmd.ExecuteNonQuery()
            ' se cierra conexion
            sqlite_conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            cmd.Connection?.Close()
        End Try

    End Sub

    Private Sub BtnRead_Click(sender As Object, e As EventArgs) Handles BtnRead.Click
        Call ReadJWTSQLiteCfg()
    End Sub

    ''' <summary>
    ''' Central loader for the folder in mPathWEBAPI. It ensures the Cfg and Data folders exist and
    ''' derives the JWT file path, the database file and both connection-string variables. It then
    ''' clears the three panels, prepares the database through Create_db, reloads both grids and the
    ''' two params flags, and fills the JWT and swagger boxes and check boxes. It returns whether
    ''' the JWT parameters file exists.
    ''' </summary>
    Function ReadJWTSQLiteCfg() As Boolean
        Directory.CreateDirectory(mPathWEBAPI & "Cfg")
        Directory.CreateDirectory(mPathWEBAPI & "Data")

        ' With an API root of D:\Api\, this gives D:\Api\Cfg\JWT_Parameters.json. The root must
        ' end in a backslash, as GetAPIFolder returns it.
        mStrJWTParametersFile = mPathWEBAPI & "Cfg\JWT_Parameters.json"

        If File.Exists(mStrJWTParametersFile) Then

            bolJWTConfigFile = True

        Else

            bolJWTConfigFile = False

        End If

        ' Binding the role list fills CboRoles for the users panel.
        CboRoles.DataSource = lstRoles

        mStrSQLiteDBFile = mPathWEBAPI & "Data\" & mStrSQLiteDBFileName
        ' strSQLiteConnString is used by the user and params writes, and mStrSQLiteConnString by
        ' GetSwaggBol, GetSwaggModelBol and SaveData. Both are set together so they point at the
        ' same file.
        strSQLiteConnString = "Data Source=" & mStrSQLiteDBFile & ";Version=3;New=False;Compress=True;"
        mStrSQLiteConnString = strSQLiteConnString

        ' bolR is cleared before the Swagger panel is cleared, so that unchecking its two check
        ' boxes does not write over swagAuth and swagModel in params.
        bolR = False
        Call Clrdata(GrpBoxUsers.Controls)
        Call Clrdata(GrpSwaggerUsers.Controls)
        Call Clrdata(GrpBoxSwagger.Controls)
        ' Unlike the users panel, the swagger boxes are left enabled after loading.
        Call TxbSta(GrpSwaggerUsers.Controls, True)

        Call Create_db(False)
        Call Getusers()

        Call GetSwaggBol()
        Call GetSwaggModelBol()
        Call GetusersSwagger()

        Call ReadJWTParameters()


        ' Without a file, JwtCfgData keeps whatever it already held, and those values fill the
        ' boxes below.
        If bolJWTConfigFile Then
            Dim jsonCfgString As String = File.ReadAllText(mStrJWTParametersFile)

            JwtCfgData = JsonConvert.DeserializeObject(Of JWT_Data)(jsonCfgString)
        End If

        JWT_SQLITE_PASSWORD = JwtCfgData.JWT_SQLITE_PASSWORD
        JWT_AUDIENCE_TOKEN = JwtCfgData.JWT_AUDIENCE_TOKEN
        JWT_EXPIRE_MINUTES = JwtCfgData.JWT_EXPIRE_MINUTES
        JWT_ISSUER_TOKEN = JwtCfgData.JWT_ISSUER_TOKEN
        JWT_SECRET_KEY = JwtCfgData.JWT_SECRET_KEY
        JWT_SQL_SERVER = JwtCfgData.JWT_SQL_SERVER

        ' These module values come from JWT_Parameters_Data rather than JwtCfgData, so they can
        ' differ from what the text boxes show.
        mStrSQLServer = JWT_Parameters_Data.JWT_SQL_SERVER
        mStrDBPassword = JWT_Parameters_Data.JWT_SQLITE_PASSWORD
        mStrSecretKey = JWT_Parameters_Data.JWT_SECRET_KEY
        mStrIssuerURL = JWT_Parameters_Data.JWT_ISSUER_TOKEN
        mStrAudience = JWT_Parameters_Data.JWT_AUDIENCE_TOKEN
        mIntMinutes = JWT_Parameters_Data.JWT_EXPIRE_MINUTES

        TxbSQLitePassword.Text = JWT_SQLITE_PASSWORD
        TxbAudienceToken.Text = JWT_AUDIENCE_TOKEN
        TxbExpireMinutes.Text = JWT_EXPIRE_MINUTES
        TxbIssuerToken.Text = JWT_ISSUER_TOKEN
        TxbSecretKey.Text = JWT_SECRET_KEY
        TxbSQLServer.Text = JWT_SQL_SERVER

        ' The swagger boxes show module values; SaveData is what writes them to params.
        TxbSwaggerApiVersion.Text = mStrSwaggerApiVersion
        TxbSwaggerContactEmail.Text = mStrSwaggerContactEmail
        TxbSwaggerContactName.Text = mStrSwaggerContactName
        TxbSwaggerContactURL.Text = mStrSwaggerContactURL
        TxbSwaggerDescription.Text = mStrSwaggerDescription
        TxbSwaggerDocumentTitle.Text = mStrSwaggerDocumentTitle
        TxbSwaggerTermsOfServiceUrl.Text = mStrSwaggerTermsOfServiceUrl
        TxbSwaggerTitle.Text = mStrSwaggerTitle
        TxbSwaggerTokenUrl.Text = mStrSwaggerTokenUrl


        ' bolR is False here, so ChkAccessControl_CheckedChanged does not write swagAuth back.
        ChkAccessControl.Checked = mBolSwagAuth

        ' Only SaveJWTJsonCFG writes these three flags back to params.
        ChkDebug.Checked = mBolDebugWebApi
        ChkUsers.Checked = mBolAuthUsers
        ChkDebugLog.Checked = mBolDebugLog

        ' bolR stays False while ChkSwagModels is set from the loaded value, so its CheckedChanged
        ' handler does not write that value back to params; it is set again afterwards so later
        ' user clicks are saved.

        If mIntSwagModel = 1 Then
            ' Only 1 checks the box; 0, -1 and any other value leave it unchecked.
            ChkSwagModels.Checked = True
        Else
            ChkSwagModels.Checked = False

        End If

        BtnDefaultJWT.Enabled = Not bolJWTConfigFile
        ChkAccessControl.Enabled = True
        ChkSwagModels.Enabled = True

        bolR = True

        Return bolJWTConfigFile
    End Function

    ''' <summary>
    ''' Reads swagAuth into mBolSwagAuth from column position 1 of params, so it depends on the
    ''' table's column order; with several rows, the last one read wins. A missing database file
    ''' leaves the value unchanged. Any error, such as a null in that column, sets it to False.
    ''' CBool makes any non-zero number True.
    ''' </summary>
    Sub GetSwaggBol()
        Try
            If File.Exists(mStrSQLiteDBFile) Then

                Dim sqlQuery As String = "SELECT * FROM params"

                Using lite As New SQLiteConnection(mStrSQLiteConnString)

                    Using cmd As New SQLiteCommand(sqlQuery, lite)
                        cmd.CommandType = CommandType.Text

                        lite.Open()

                        Using dataReader As SQLiteDataReader = cmd.ExecuteReader()
                            If dataReader.HasRows Then

                                While dataReader.Read

                                    mBolSwagAuth = CBool(dataReader(1))

                                End While

                            End If
                        End Using
                    End Using
                End Using
            End If

        Catch ex As Exception
            mBolSwagAuth = False
        End Try
    End Sub


    ''' <summary>
    ''' Maps role names to the numeric ids stored as roleId: readonly 1, users 2, reports 3, mods 4
    ''' and admins 9. A name not listed leaves TxbRolId as it was.
    ''' </summary>
    Private Sub CboRoles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboRoles.SelectedIndexChanged

        Select Case CboRoles.Text

            Case "readonly"
                TxbRolId.Text = "1"

            Case "users"
                TxbRolId.Text = "2"

            Case "reports"
                TxbRolId.Text = "3"

            Case "mods"
                TxbRolId.Text = "4"

            Case "admins"
                TxbRolId.Text = "9"

        End Select

    End Sub

    ''' <summary>
    ''' The module value is updated on every change, including during loading; only the database
    ''' write waits for bolR. Checked becomes 1 and unchecked becomes -1, not 0.
    ''' </summary>
    Private Sub ChkSwagModels_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSwagModels.CheckedChanged

        Dim cmd = New SQLiteCommand()

        If ChkSwagModels.Checked Then
            mIntSwagModel = 1
        Else
            mIntSwagModel = -1
        End If

        If bolR Then

            Try
                Dim sqlQuery As String
                Dim sqlite_conn As SQLiteConnection

                sqlite_conn = New SQLiteConnection()
                sqlite_conn.ConnectionString = strSQLiteConnString
                sqlite_conn.Open()
                cmd.Connection = sqlite_conn
                sqlQuery = "UPDATE params Set swagModel = @bol WHERE id = 1;"


                cmd.CommandText = sqlQuery

                cmd.Parameters.Add("@bol", DbType.Int32)
                cmd.Parameters("@bol").Value = mIntSwagModel

                cmd.ExecuteNonQuery()
                ' se cierra conexion
                sqlite_conn.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                cmd.Connection?.Close()
            End Try


        End If
    End Sub

    ''' <summary>
    ''' Reads swagModel from column position 2 of params into mIntSwagModel, with the last row
    ''' winning. An error gives -1, the same value an unchecked box writes, and a missing file
    ''' leaves the value unchanged.
    ''' </summary>
    Sub GetSwaggModelBol()
        Try
            If File.Exists(mStrSQLiteDBFile) Then

                Dim sqlQuery As String = "SELECT * FROM params"

                Using lite As New SQLiteConnection(mStrSQLiteConnString)

                    Using cmd As New SQLiteCommand(sqlQuery, lite)
                        cmd.CommandType = CommandType.Text

                        lite.Open()

                        Using dataReader As SQLiteDataReader = cmd.ExecuteReader()
                            If dataReader.HasRows Then

                                While dataReader.Read

                                    mIntSwagModel = CInt(dataReader(2))

                                End While

                            End If
                        End Using
                    End Using
                End Using
            End If

        Catch ex As Exception
            mIntSwagModel = -1
        End Try
    End Sub

    ''' <summary>
    ''' Only fills the box; the new key is kept once SaveJWTJsonCFG writes the JWT file.
    ''' </summary>
    Private Sub BtnGenRandomBytes_Click(sender As Object, e As EventArgs) Handles BtnGenRandomBytes.Click
        TxbSecretKey.Text = GenerateRandomBytesToHex(64)

    End Sub

    Private Sub BtnSaveCfg_Click(sender As Object, e As EventArgs) Handles BtnSaveCfg.Click
        SaveData()
    End Sub

    ''' <summary>
    ''' Copies the nine swagger text boxes into the module values, then writes them into params. The
    ''' UPDATE has no WHERE clause, so every params row receives them. The module values change even
    ''' when the file is missing or the write fails. The success message carries the time, for
    ''' example 14:05:09.
    ''' </summary>
    Sub SaveData()

        mStrSwaggerApiVersion = TxbSwaggerApiVersion.Text
        mStrSwaggerContactEmail = TxbSwaggerContactEmail.Text
        mStrSwaggerContactName = TxbSwaggerContactName.Text
        mStrSwaggerContactURL = TxbSwaggerContactURL.Text
        mStrSwaggerDescription = TxbSwaggerDescription.Text
        mStrSwaggerDocumentTitle = TxbSwaggerDocumentTitle.Text
        mStrSwaggerTermsOfServiceUrl = TxbSwaggerTermsOfServiceUrl.Text
        mStrSwaggerTitle = TxbSwaggerTitle.Text
        mStrSwaggerTokenUrl = TxbSwaggerTokenUrl.Text


        Dim sqlQuery As String = "UPDATE params SET SwaggerApiVersion = @SwaggerApiVersion, SwaggerContactEmail = @SwaggerContactEmail,
                                SwaggerContactName = @SwaggerContactName, SwaggerContactURL = @SwaggerContactURL, SwaggerDescription = @SwaggerDescription,
                                SwaggerDocumentTitle = @SwaggerDocumentTitle, SwaggerTermsOfServiceUrl = @SwaggerTermsOfServiceUrl, SwaggerTitle = @SwaggerTitle,
                                SwaggerTokenUrl = @SwaggerTokenUrl;"
        Try
            ' If the database file is missing, nothing is written and no message is shown. Errors
            ' are shown in their own message.
            If File.Exists(mStrSQLiteDBFile) Then

                Using lite As New SQLiteConnection(mStrSQLiteConnString)

                    Using cmd As New SQLiteCommand(sqlQuery, lite)
                        cmd.CommandType = CommandType.Text

                        cmd.Parameters.Add("@SwaggerApiVersion", DbType.String)
                        cmd.Parameters("@SwaggerApiVersion").Value = mStrSwaggerApiVersion
                        cmd.Parameters.Add("@SwaggerContactEmail", DbType.String)
                        cmd.Parameters("@SwaggerContactEmail").Value = mStrSwaggerContactEmail
                        cmd.Parameters.Add("@SwaggerContactName", DbType.String)
                        cmd.Parameters("@SwaggerContactName").Value = mStrSwaggerContactName
                        cmd.Parameters.Add("@SwaggerContactURL", DbType.String)
                        cmd.Parameters("@SwaggerContactURL").Value = mStrSwaggerContactURL
                        cmd.Parameters.Add("@SwaggerDescription", DbType.String)
                        cmd.Parameters("@SwaggerDescription").Value = mStrSwaggerDescription
                        cmd.Parameters.Add("@SwaggerDocumentTitle", DbType.String)
                        cmd.Parameters("@SwaggerDocumentTitle").Value = mStrSwaggerDocumentTitle
                        cmd.Parameters.Add("@SwaggerTermsOfServiceUrl", DbType.String)
                        cmd.Parameters("@SwaggerTermsOfServiceUrl").Value = mStrSwaggerTermsOfServiceUrl
                        cmd.Parameters.Add("@SwaggerTitle", DbType.String)
                        cmd.Parameters("@SwaggerTitle").Value = mStrSwaggerTitle
                        cmd.Parameters.Add("@SwaggerTokenUrl", DbType.String)
                        cmd.Parameters("@SwaggerTokenUrl").Value = mStrSwaggerTokenUrl

                        lite.Open()


                        cmd.ExecuteNonQuery()
                        lite.Close()

                        MsgBox(DateTime.Now.ToString("HH:mm:ss") & " - Datos Actualizados Correctamente")
                    End Using
                End Using
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnResetIIS_Click(sender As Object, e As EventArgs) Handles BtnResetIIS.Click
        Dim frm As New FrmIIS
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the clicked swagger row into its panel by position: 0 id, 1 username, 3 status, 4
    ''' last access, 5 last status, 6 last address. A header click does nothing here, whereas the
    ''' users grid clears its panel.
    ''' </summary>
    Private Sub DgvUsersSw_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvUsersSw.CellClick
        If e.RowIndex = -1 Then

            Return
        End If
        If DgvUsersSw.CurrentCell.RowIndex < 0 Then
            Return
        End If


        ' The id is copied as it is, without the padding used for users. SQLiteDeleteUserSwagger
        ' and SQLiteRemovePasswordUserSwagger pass it to CInt.
        TxbUserIDSwagger.Text = DgvUsersSw.Rows(e.RowIndex).Cells(0).Value
        TxbUserNameSwagger.Text = DgvUsersSw.Rows(e.RowIndex).Cells(1).Value.ToString

        Dim dtLastLogin As DateTime = CDate(DgvUsersSw.Rows(e.RowIndex).Cells(4).Value)
        LblLastSwagger.Text = "Ultimo Acceso: " & dtLastLogin.ToString("yyyy/MM/dd HH:mm:ss")
        LblIpAddrSwagger.Text = "Ultimo IpAddr: " & DgvUsersSw.Rows(e.RowIndex).Cells(6).Value.ToString
        LblStatusSwagger.Text = "Ultimo Status: " & DgvUsersSw.Rows(e.RowIndex).Cells(5).Value.ToString
        ' The status text 0 or 1 becomes a CheckState implicitly; SQLiteSaveUserSwagger stores it
        ' as text.
        ChkStatusSwagger.CheckState = DgvUsersSw.Rows(e.RowIndex).Cells(3).Value.ToString

        ' TxbSta enables every box, then the name box is locked again. Save stays disabled because
        ' only Add New leads to an insert.
        Call TxbSta(GrpSwaggerUsers.Controls, True)
        TxbUserNameSwagger.Enabled = False
        BtnResetPassSwagger.Enabled = True
        BtnSaveSwagger.Enabled = False
        BtnDelSwagger.Enabled = True
        BtnChangePassSwagger.Enabled = True
        ErrorProvider1.Clear()


        TxbUserNameSwagger.Select()

    End Sub

    Private Sub DgvUsers_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DgvUsers.CellContentClick

    End Sub
End Class
