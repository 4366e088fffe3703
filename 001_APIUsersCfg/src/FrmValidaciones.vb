' Shows the rows of one SQLite table in a read-only grid. The integer given to the constructor
' picks the table: 0 loads validations and 1 loads cardex_swagger. GetValidations fills a fresh
' DataTable, binds it through bsData, and calls DGVTokensFormat to style the columns the query
' returned. Toggling ChkUtc re-runs that load. While the box is checked, CellFormatting shifts
' DateTime cells to local time as they are painted.
Imports System.Data.SQLite
Public Class FrmValidaciones
	Private ReadOnly bsData As New BindingSource
	Dim dtValidaciones As DataTable = New DataTable
	''' <summary>
	''' Set once in the constructor. A value other than 0 or 1 matches no Case, so GetValidations
	''' leaves the grid as it was.
	''' </summary>
	Private ReadOnly intType As Integer

	Public Sub New(Optional type As Integer = 0)
		InitializeComponent()
		intType = type
	End Sub

	''' <summary>
	''' Setting ChkUtc to checked raises CheckedChanged only if the box starts unchecked, and that
	''' handler performs the first load.
	''' </summary>
	Private Sub FrmValidaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		ChkUtc.Checked = True
	End Sub

	Sub GetValidations()
		Try
			' With no database file nothing is queried and the grid keeps its current rows.
			If IO.File.Exists(mStrSQLiteDBFile) Then
				' A new table on each call keeps rows and columns from an earlier query from
				' carrying over into the refill.
				dtValidaciones = New DataTable
				Dim sql As String
				Select Case intType
					Case 0
						Try
							sql = "SELECT * from validations ORDER By id ASC;"
							Using conn As New SQLiteConnection(strSQLiteConnString)
								Dim adapter As New SQLiteDataAdapter(sql, conn)
								adapter.Fill(dtValidaciones)
								bsData.DataSource = Nothing
								bsData.DataSource = dtValidaciones
								DGVTokens.DataSource = Nothing
								DGVTokensFormat()
								DGVTokens.DataSource = bsData
								DGVTokensFormat()
							End Using
						Catch ex As Exception

						End Try

					' Same load sequence as case 0, but an error here is caught by the outer Try
					' instead of an inner one.
					Case 1
						sql = "SELECT * from cardex_swagger ORDER By id ASC;"
						Using conn As New SQLiteConnection(strSQLiteConnString)
							Dim adapter As New SQLiteDataAdapter(sql, conn)
							adapter.Fill(dtValidaciones)
							bsData.DataSource = Nothing
							bsData.DataSource = dtValidaciones
							DGVTokens.DataSource = Nothing
							DGVTokensFormat()
							DGVTokens.DataSource = bsData
							DGVTokensFormat()
						End Using
				End Select
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Sets fixed grid options and then styles columns by name. A name not present in the bound
	''' table matches no line, so one routine serves both queries.
	''' </summary>
	Sub DGVTokensFormat()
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
			Dim colorCellStyle As New DataGridViewCellStyle() With {.BackColor = Color.GreenYellow}
			DGVTokens.AlternatingRowsDefaultCellStyle = colorCellStyle
			For Each col As DataGridViewColumn In DGVTokens.Columns
				' The table's id column is relabelled #, so the header id set below belongs to
				' userid.
				If col.Name = "id" Then col.HeaderText = "#"
				If col.Name = "id" Then col.Width = 54
				If col.Name = "id" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

				If col.Name = "userid" Then col.HeaderText = "id"
				If col.Name = "userid" Then col.Width = 20
				If col.Name = "userid" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "username" Then col.Width = 60
				If col.Name = "role" Then col.Width = 100
				If col.Name = "email" Then col.Width = 100

				If col.Name = "ipaddr" Then col.Width = 100
				If col.Name = "ipaddr" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "refresh_token" Then col.Width = 220
				If col.Name = "status" Then col.Width = 30
				If col.Name = "status" Then col.HeaderText = "st"
				If col.Name = "status" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
				If col.Name = "statusMsg" Then col.Width = 100
				If col.Name = "requestUri" Then col.Width = 120

				If col.Name = "date" Then col.Width = 130
				' The DateTime type together with the format shows these cells as year/month/day
				' with 24-hour time. nbf_date, iat_date and exp_date get the same four settings.
				If col.Name = "date" Then col.ValueType = GetType(DateTime)
				If col.Name = "date" Then col.DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
				If col.Name = "date" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "nbf_date" Then col.Width = 130
				If col.Name = "nbf_date" Then col.ValueType = GetType(DateTime)
				If col.Name = "nbf_date" Then col.DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
				If col.Name = "nbf_date" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "iat_date" Then col.Width = 130
				If col.Name = "iat_date" Then col.ValueType = GetType(DateTime)
				If col.Name = "iat_date" Then col.DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
				If col.Name = "iat_date" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "exp_date" Then col.Width = 130
				If col.Name = "exp_date" Then col.ValueType = GetType(DateTime)
				If col.Name = "exp_date" Then col.DefaultCellStyle.Format = "yyyy/MM/dd HH:mm:ss"
				If col.Name = "exp_date" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

				If col.Name = "exp" Then col.Width = 80
				' exp, iat and nbf are plain integers, so CellFormatting never converts them to
				' local time.
				If col.Name = "exp" Then col.ValueType = GetType(Integer)
				If col.Name = "exp" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "iat" Then col.Width = 80
				If col.Name = "iat" Then col.ValueType = GetType(Integer)
				If col.Name = "iat" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
				If col.Name = "nbf" Then col.Width = 80
				If col.Name = "nbf" Then col.ValueType = GetType(Integer)
				If col.Name = "nbf" Then col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

				If col.Name = "iss" Then col.Width = 140
				If col.Name = "aud" Then col.Width = 140

				If col.Name = "jti" Then col.Width = 240

				If col.Name = "token" Then col.Width = 300

			Next

			DGVTokens.ClearSelection()
			DGVTokens.Refresh()
		Catch ex As Exception
		End Try

	End Sub

	Private Sub DGVTokens_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGVTokens.CellFormatting
		' When unchecked, values reach the grid as stored and only the column format applies.
		If ChkUtc.Checked Then
			If TypeOf e.Value Is DateTime Then
				Dim d As DateTime = CDate(e.Value)
				' Local values are left as they are, and Unspecified values are taken as UTC.
				' Example: an Unspecified 12:00 on a machine at UTC-5 is shown as 07:00.
				Select Case d.Kind
					Case DateTimeKind.Local
					Case DateTimeKind.Unspecified
						e.Value = DateTime.SpecifyKind(d, DateTimeKind.Utc).ToLocalTime()
					Case DateTimeKind.Utc
						e.Value = d.ToLocalTime()
				End Select
			End If
		End If
	End Sub

	''' <summary>
	''' Re-querying rebuilds the grid, so every cell passes through CellFormatting again under the
	''' new setting.
	''' </summary>
	Private Sub ChkUtc_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUtc.CheckedChanged
		GetValidations()
	End Sub
End Class
