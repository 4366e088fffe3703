' Holds the application's settings and login state as module-level fields. CheckUserPass checks a
' username and password against the SQLite users table and reports its outcome through both its
' return value and mFlgUser. SaveCFGData copies the str fields and lstRoles into AppCfgData, so
' those must be set first, then writes indented JSON to strCfgFile.
Imports System.Data.SQLite
Imports System.Reflection

Module Vars
	Public CurrentDir As String
	''' <summary>
	''' Outcome of the last CheckUserPass: 0 means a match, 1 means the user was found but the
	''' password was wrong, 2 means no such user or no database file, and 3 means a query error.
	''' </summary>
	Public mFlgUser As Integer = 0
	Public AppCfgData As New CfgData
	Public mStrUsername As String
	Public mStrPassword As String
	Public mLastUser As String
	Public mBoolLoginData As Boolean
	''' <summary>
	''' Built once when the module initialises, so a later change to mPathWEBAPI does not move the
	''' file.
	''' </summary>
	Public ReadOnly strCfgFile As String = mPathWEBAPI & "Cfg\" & Assembly.GetExecutingAssembly.GetName.Name & ".json"
	Public JwtCfgData As New JWT_Data
	Public lstRoles As New List(Of String)
	Public strPath As String
	Public strDBFile As String
	Public strPassword As String
	Public strLastUser As String
	Public datetimeLastRun As DateTime
	Public strSQLiteConnString As String

	Public Function CheckUserPass(strUser As String, strPass As String) As Boolean
		Dim rslt As Boolean = False
		Dim hashedPWD As String = String.Empty
		Dim conn As SQLiteConnection = New SQLiteConnection(mStrSQLiteConnString)
		mFlgUser = 0
		If IO.File.Exists(mStrSQLiteDBFile) Then
			Try
				If conn.State <> ConnectionState.Open Then
					conn.Open()
				End If
				Dim selectSQL As String = "SELECT id, lower(username), password, name " &
										  "FROM users " &
										  "WHERE username = @username"

				Dim command As SQLiteCommand = conn.CreateCommand()
				command.CommandText = selectSQL
				' The name is lower-cased before an exact comparison, so only usernames stored in
				' lowercase can match.
				command.Parameters.AddWithValue("@username", strUser.ToLower)
				Dim reader As SQLiteDataReader = command.ExecuteReader()
				If reader.HasRows Then
					While reader.Read()
						hashedPWD = ReadNullAsEmptyString(reader, "password")
					End While
					mFlgUser = 1
					' An empty stored password accepts only an empty password. Any other stored
					' value is checked as a SHA256 hash.
					If hashedPWD = "" Then
						If strPass = hashedPWD Then
							rslt = True
							mFlgUser = 0
						End If
					Else
						If SimpleHash.VerifyHash(strPass, "SHA256", hashedPWD) Then
							rslt = True
							mFlgUser = 0
						End If
					End If
				Else
					mFlgUser = 2
					rslt = False
				End If
				reader.Close()
				command.Dispose()

			Catch ex As Exception
				rslt = False
				mFlgUser = 3
			Finally
				conn.Dispose()
			End Try
		Else
			mFlgUser = 2
		End If

		Return rslt
	End Function

	Public Function SaveCFGData() As Boolean
		Dim rslt As Boolean

		AppCfgData.Path = strPath
		AppCfgData.DBFile = strDBFile
		AppCfgData.Password = strPassword
		AppCfgData.Roles = lstRoles

		AppCfgData.LastRun = Date.Now
		AppCfgData.LastUser = strLastUser
		Dim strData = Newtonsoft.Json.JsonConvert.SerializeObject(AppCfgData, Newtonsoft.Json.Formatting.Indented)

		Try
			' False overwrites the file. On any error, rslt stays False after the message box.
			Using writer As New System.IO.StreamWriter(strCfgFile, False)
				writer.WriteLine(strData)
			End Using
			rslt = True
		Catch ex As Exception
			MsgBox(ex.Message)
		End Try

		Return rslt
	End Function

End Module
