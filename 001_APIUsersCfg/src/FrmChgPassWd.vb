Imports System.Data.SQLite

''' <summary>
''' Password dialog. Type 0 checks the old password against the user database and writes the users
''' table. Type 2 does the same on the swagger row whose id it is given. Any other type checks the
''' hash kept in the app settings and saves the new hash to the config.
''' </summary>
Public Class FrmChgPassWd

    Private Sub FrmChgPassWd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If intType = 0 Then
            TxbCurrentUser.Text = Vars.mStrUsername
        ElseIf intType = 1 Then
            TxbCurrentUser.Text = Vars.mLastUser
        End If
        Me.txbOldPass.Select()

    End Sub

    Public Sub New(Optional type As Integer = 0, Optional swaggerId As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        intType = type
        strSwaggerId = swaggerId

    End Sub

    ''' <summary>
    ''' Set once in the constructor. 0 means a normal change, 2 the same change for a Swagger user,
    ''' and any other value means the expired-password path.
    ''' </summary>
    Private ReadOnly intType As Integer

    ''' <summary>The id of the swagger row that type 2 checks and writes.</summary>
    Private ReadOnly strSwaggerId As String

    Private Function CheckSwaggerPass(strPass As String) As Boolean
        Using conn As New SQLiteConnection(WebApi_VarsSubsFunc.mStrSQLiteConnString), cmd As New SQLiteCommand("SELECT password FROM swagger WHERE id = @id;", conn)
            conn.Open()
            cmd.Parameters.AddWithValue("@id", CInt(strSwaggerId))
            Return SimpleHash.VerifyHash(strPass, "SHA256", Convert.ToString(cmd.ExecuteScalar()))
        End Using
    End Function

    Public Sub ChngPassword(strUser As String)
        ErrorProvider1.Clear()
        If intType = 0 OrElse intType = 2 Then
            ' The mismatch check runs before the old password is verified, so mismatched entries
            ' never reach the database.
            If txbNewPass.Text <> txbRetypePass.Text Then
                ErrorProvider1.SetError(txbNewPass, "Contraseñas no coinciden!!")
                ErrorProvider1.SetError(txbRetypePass, "Contraseñas no coinciden!!")
            Else
                ' Cambio normal de contraseña
                If If(intType = 2, CheckSwaggerPass(txbOldPass.Text), Vars.CheckUserPass(strUser, txbOldPass.Text)) Then
                    If Not SavePassword(strUser, txbNewPass.Text) Then Exit Sub
                    txbRetypePass.Clear()
                    txbNewPass.Clear()
                    txbOldPass.Clear()
                    ' The form closes only after the old password matched. On failure it stays
                    ' open with the error marker set.
                    Me.Close()
                Else
                    ErrorProvider1.SetError(txbOldPass, "Contraseña Equivocada!!")
                End If
            End If
        Else
            If txbNewPass.Text <> txbRetypePass.Text Then
                ErrorProvider1.SetError(txbNewPass, "Contraseñas no coinciden!!")
                ErrorProvider1.SetError(txbRetypePass, "Contraseñas no coinciden!!")
            Else
                ' Cambio de contraseña cuando la contraseña ha expirado
                If SimpleHash.VerifyHash(txbOldPass.Text, "sha256", Vars.AppCfgData.Password) Then
                    Vars.strPassword = SimpleHash.ComputeHash(txbNewPass.Text, "sha256", Nothing)
                    Vars.SaveCFGData()
                    txbRetypePass.Clear()
                    txbNewPass.Clear()
                    txbOldPass.Clear()
                    Me.Close()
                Else
                    ErrorProvider1.SetError(txbOldPass, "Contraseña Equivocada!!")
                End If
            End If
        End If
    End Sub

    Public Function SavePassword(strUser As String, strPass As String) As Boolean
        Dim SQLcommand As New SQLiteCommand
        Try
            Dim SQLconnect As New SQLiteConnection() With {
                .ConnectionString = WebApi_VarsSubsFunc.mStrSQLiteConnString
            }
            SQLconnect.Open()
            SQLcommand.Connection = SQLconnect
            Dim strNewPasswd As String

            ' Pasword nuevo
            strNewPasswd = "UPDATE users SET password = @password WHERE lower(username) = @username;"
            If intType = 2 Then strNewPasswd = "UPDATE swagger SET password = @password WHERE id = @id;"
            ' Both sides are lowercased, so the user name match ignores case.
            SQLcommand.CommandText = strNewPasswd
            SQLcommand.Parameters.Add("@password", DbType.String)
            SQLcommand.Parameters("@password").Value = WebApi_VarsSubsFunc.PrepMySQLString(SimpleHash.ComputeHash(strPass, "SHA256", Nothing))
            SQLcommand.Parameters.Add("@username", DbType.String)
            SQLcommand.Parameters("@username").Value = strUser.ToLower
            SQLcommand.Parameters.AddWithValue("@id", strSwaggerId)
            ' The affected row count is not checked, so the success message shows even when no row
            ' matched.
            SQLcommand.ExecuteNonQuery()

            SQLconnect.Close()

            MsgBox("Contraseña modificada con exito.")
            Return True

        Catch ex As Exception
            ' Errors are shown here and give False, so ChngPassword keeps the form open.
            MsgBox(ex.Message)
            Return False
        Finally
            SQLcommand.Connection?.Close()
            SQLcommand.Dispose()
        End Try
    End Function

    Private Sub BtnChgPass_Click(sender As Object, e As EventArgs) Handles BtnChgPass.Click

        ChngPassword(TxbCurrentUser.Text)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()


    End Sub

End Class
