''' <summary>
''' Login dialog. It shows the last user and hands the typed password to Vars; UserLogin checks
''' it. mBoolLoginData is True only when the dialog is accepted.
''' </summary>
Public Class FrmLogin

    Private Sub FrmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Vars.mBoolLoginData = False
        TxbUser.Text = Vars.mLastUser
        TxbPass.Select()
    End Sub

    Private Sub BtnOk_Click(sender As Object, e As EventArgs) Handles BtnOk.Click
        Vars.mStrUsername = TxbUser.Text
        Vars.mStrPassword = TxbPass.Text
        Vars.mBoolLoginData = True
        Me.Close()
    End Sub

End Class
