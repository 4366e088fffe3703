''' <summary>
''' Shows the rows of the SQLite tokens table in a grid and lets the user narrow them by user and by
''' status, and set token status to 0. GetTokens reads the tokens into a BindingSource bound to
''' DGVTokens. It then loads the users into CboUsers, adding an extra id 0 "All" row. The check box
''' and combo handlers build the BindingSource filter from the combo's text, which is a user id, and
''' from ChkAll. CellFormatting shifts dates to local time while ChkUtc is checked, and Reset_Tokens
''' writes to the database and then calls GetTokens again.
''' </summary>
Public Class FrmTokens
    ''' <summary>
    ''' Sits between the tokens table and the grid, so the handlers narrow the rows by setting its
    ''' Filter without querying again.
    ''' </summary>
    Private ReadOnly bsData As New BindingSource
    ''' <summary>
    ''' Rebuilt on every GetTokens call; it feeds CboUsers, whose items show ids and carry usernames
    ''' as values.
    ''' </summary>
    Private dtUsers As New DataTable
    Private ReadOnly intUserID As Integer

    ''' <summary>
    ''' The argument is the user id the form opens filtered on; 0, the default, opens on all users
    ''' with ChkAll cleared.
    ''' </summary>
    Sub New(Optional type As Integer = 0)
        InitializeComponent()
        intUserID = type
    End Sub

    Private Sub FrmTokens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ChkAll.Checked = True
        ' If ChkUtc was unchecked, this raises its CheckedChanged handler, which calls GetTokens
        ' too, before the call below.
        ChkUtc.Checked = True

        GetTokens()
    End Sub

    ''' <summary>
    ''' Reloads tokens and users from the database file, then restores the constructor's user
    ''' selection and its filter; it runs on load, after Reset_Tokens and when ChkUtc changes.
    ''' </summary>
    Public Sub GetTokens()
        Dim dtTokens As New DataTable
        Try
            ' Returns silently when there is no database file. Errors below are shown, and may
            ' leave the grid partly reloaded.
            If Not IO.File.Exists(WebApi_VarsSubsFunc.mStrSQLiteDBFile) Then Exit Sub
            Dim strSQL As String = "SELECT * from tokens ORDER By id ASC;"
            Try
                Using SQLiteCn As New SQLite.SQLiteConnection(Vars.strSQLiteConnString)
                    Dim Sqlca As New SQLite.SQLiteDataAdapter(strSQL, SQLiteCn)
                    Sqlca.Fill(dtTokens)

                    bsData.DataSource = Nothing
                    bsData.DataSource = dtTokens

                    ' Unbinding the grid drops its generated columns, so the first format call
                    ' sets only grid-wide options and the second styles the columns created by
                    ' rebinding.
                    DGVTokens.DataSource = Nothing
                    DGVTokensFormat()

                    DGVTokens.DataSource = bsData
                    ' GRID format
                    DGVTokensFormat()

                    dtUsers = New DataTable
                    strSQL = "SELECT id, username from users ORDER by id;"
                    Sqlca = New SQLite.SQLiteDataAdapter(strSQL, SQLiteCn)
                    Sqlca.Fill(dtUsers)

                    ' Adds a pseudo user with id 0 named All; 0 is the value every handler reads
                    ' as no user filter.
                    Dim dr As DataRow = dtUsers.NewRow()
                    dr("id") = 0
                    dr("username") = "All"
                    dtUsers.Rows.Add(dr)

                    ' Sorting by id and copying the view puts id 0 ahead of positive user ids, so
                    ' index 0 below selects All.
                    dtUsers.DefaultView.Sort = "id ASC"
                    dtUsers = dtUsers.DefaultView.ToTable()
                    ' The combo shows ids and its SelectedValue is the username, so CboUsers.Text
                    ' holds the id that the filters and Reset_Tokens use, and TxbUsername gets the
                    ' name.
                    CboUsers.DisplayMember = "id"
                    CboUsers.ValueMember = "username"
                    ' Binding can raise SelectedIndexChanged, whose handler rebuilds the filter
                    ' from the current selection.
                    CboUsers.DataSource = dtUsers
                    CboUsers.SelectedIndex = 0
                    TxbUsername.Text = CboUsers.SelectedValue.ToString

                    ' Puts the constructor's user id back into the combo text, so each reload
                    ' returns to that user whatever was chosen before.
                    CboUsers.Text = intUserID
                    If intUserID = 0 Then
                        ' If ChkAll was checked, clearing it runs its handler, which sets an empty
                        ' filter for id 0; the line below then removes the filter outright,
                        ' showing every token.
                        ChkAll.Checked = False
                        bsData.Filter = Nothing
                    Else
                        ' As in the check box handlers, user 3 gives "status = 1 AND userid = 3"
                        ' when ChkAll is checked and "userid = 3" when it is not.
                        bsData.Filter = If(ChkAll.Checked, "status = 1 AND ", "") & "userid = " & CboUsers.Text
                    End If
                End Using
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Applies grid-wide display settings, then styles the columns it finds by name; columns with
    ''' other names keep their defaults, and any exception is ignored.
    ''' </summary>
    Public Sub DGVTokensFormat()
        Try
            DGVTokens.ReadOnly = True
            DGVTokens.AllowUserToAddRows = False
            DGVTokens.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DGVTokens.MultiSelect = False
            DGVTokens.AllowUserToResizeColumns = True
            DGVTokens.AllowUserToResizeRows = False
            DGVTokens.AdvancedCellBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.Single
            DGVTokens.AdvancedCellBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.Single
            DGVTokens.AdvancedCellBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            DGVTokens.AdvancedCellBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None

            DGVTokens.RowTemplate.ReadOnly = False
            DGVTokens.RowTemplate.Height = 20
            DGVTokens.RowTemplate.Resizable = DataGridViewTriState.False
            DGVTokens.RowsDefaultCellStyle.Font = New Font("Consolas", 8, FontStyle.Regular)
            DGVTokens.RowHeadersDefaultCellStyle.Font = New Font("Consolas", 8, FontStyle.Regular)
            DGVTokens.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            DGVTokens.RowHeadersVisible = False
            DGVTokens.RowHeadersWidth = 55
            DGVTokens.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DGVTokens.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            DGVTokens.ColumnHeadersVisible = True
            ' Only alternate rows get the yellow-green background; the other rows keep the grid's
            ' default.
            Dim DefaultCellStyle As New DataGridViewCellStyle With {
                .BackColor = Color.GreenYellow
            }
            DGVTokens.AlternatingRowsDefaultCellStyle = DefaultCellStyle
            For Each column As DataGridViewColumn In DGVTokens.Columns
                If column.Name = "id" Then column.HeaderText = "#"
                If column.Name = "id" Then column.Width = 54
                If column.Name = "id" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                If column.Name = "userid" Then column.HeaderText = "id"
                If column.Name = "userid" Then column.Width = 20
                If column.Name = "userid" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                If column.Name = "ipaddr" Then column.Width = 100
                If column.Name = "ipaddr" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                If column.Name = "refresh_token" Then column.Width = 220
                If column.Name = "status" Then column.Width = 20
                If column.Name = "status" Then column.HeaderText = "st"
                If column.Name = "status" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                If column.Name = "date" Then column.Width = 130
                If column.Name = "date" Then column.ValueType = GetType(Date)
                ' Shows values with the year first and a 24-hour clock, so text order in the
                ' column matches time order.
                If column.Name = "date" Then column.DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
                If column.Name = "date" Then column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' Clears the selection the grid makes after binding, so no row starts highlighted.
            DGVTokens.ClearSelection()
            DGVTokens.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ChkAll_CheckedChanged(sender As Object, e As EventArgs) Handles ChkAll.CheckedChanged
        ' Skips filtering until GetTokens has filled the combo, as when Load sets ChkAll.
        If CboUsers.Items.Count > 0 Then
            ' Combo text is the selected user id. For id 0 the filter is "status = 1 " when
            ' checked and empty when not, which shows every token; for id 5 it is "status = 1 AND
            ' userid = 5" or "userid = 5".
            Dim sname As String = CboUsers.Text
            Dim state As String
            Dim username As String
            If sname = "0" Then
                username = String.Empty
            Else
                username = "AND userid = " & sname
            End If
            If ChkAll.Checked Then
                state = "status = 1 " & username
            Else
                state = username.Replace("AND ", "")
            End If
            bsData.Filter = state
        End If
    End Sub
    Private Sub CboUsers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboUsers.SelectedIndexChanged
        If CboUsers.Items.Count > 0 Then
            Dim sUsername As String

            ' Shows the chosen user's name, then rebuilds the filter from the id in the same way
            ' as the ChkAll handler.
            sUsername = CboUsers.SelectedValue.ToString
            TxbUsername.Text = sUsername

            sUsername = CboUsers.Text
            Dim state As String
            Dim username As String
            If sUsername = "0" Then
                username = String.Empty
            Else
                username = "AND userid = " & sUsername
            End If
            If ChkAll.Checked Then
                state = "status = 1 " & username
            Else
                state = username.Replace("AND ", "")
            End If
            bsData.Filter = state
        End If
    End Sub

    Private Sub DGVTokens_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGVTokens.CellFormatting
        ' Dates are shifted only while ChkUtc is checked; otherwise stored values show unchanged.
        If ChkUtc.Checked Then
            If TypeOf e.Value Is Date Then ' Checks to see if the value is of type Date
                Dim myDateValue As Date = e.Value ' If it is, we know can assign to a variable as such
                ' Local values pass through; for Unspecified and Utc ones, with the machine at
                ' UTC+2, a stored 10:00:00 shows as 12:00:00.
                Select Case myDateValue.Kind
                    Case DateTimeKind.Local : Exit Select ' If it's local, there's no need to execute any conversion code
                    Case DateTimeKind.Unspecified : e.Value = DateTime.SpecifyKind(myDateValue, DateTimeKind.Utc).ToLocalTime() ' If its uspecified, we need to specify the date by telling the program it's already UTC, and then converting it to local time.
                    Case DateTimeKind.Utc : e.Value = myDateValue.ToLocalTime() ' If the DateTime is in UTC time, we simply need to convert it to local time.
                End Select
            End If
        End If
    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click
        Reset_Tokens()
    End Sub

    ''' <summary>
    ''' Sets status to 0 on every token when the combo shows id 0, and otherwise only on that user's
    ''' tokens, then reloads; with ChkAll checked those rows then drop out of the filtered view.
    ''' </summary>
    Public Sub Reset_Tokens()
        Dim conn As New SQLite.SQLiteConnection
        Dim command As New SQLite.SQLiteCommand()
        Dim strSQL As String = String.Empty
        Try
            conn = New SQLite.SQLiteConnection With {
                .ConnectionString = Vars.strSQLiteConnString
            }
            conn.Open()
            command.Connection = conn
            If CboUsers.Text = "0" Then
                strSQL = "UPDATE tokens SET status = '0'"
            Else
                strSQL = "UPDATE tokens SET status = '0' WHERE userid = @userid"
            End If
            ' The parameter is bound in both cases; the all-users statement has no placeholder, so
            ' its value goes unused there. CInt throws on non-numeric combo text, which lands in
            ' the catch below.
            command.Parameters.Add("@userid", DbType.Int32)
            command.Parameters("@userid").Value = CInt(CboUsers.Text)
            command.CommandText = strSQL
            command.ExecuteNonQuery()
            conn.Close()
            GetTokens()
        Catch ex As Exception
            ' The message includes the SQL text being run, or an empty string if the failure came
            ' before one was chosen.
            MsgBox("Error durante actualizacion de tablas" & vbNewLine & strSQL & vbNewLine & ex.Message)
        Finally
            ' Closes the connection after a failure; on success it was already closed before
            ' GetTokens.
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reloading makes the grid repaint, so CellFormatting reapplies with the new ChkUtc state; it
    ''' also resets the combo to the constructor's user and rebuilds the filter.
    ''' </summary>
    Private Sub ChkUtc_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUtc.CheckedChanged
        GetTokens()
    End Sub
End Class
'' https://www.codeproject.com/Tips/601609/How-to-change-a-DateTime-database-field-into-local
