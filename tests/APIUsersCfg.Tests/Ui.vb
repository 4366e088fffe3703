Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the tool's forms as a user would: clicks through the controls' own events, answers the
''' dialogs that the code opens, and points the tool at a fresh API folder.
''' </summary>
Friend Module Ui

    Sub Raise(ctl As Object, method As String, Optional args As EventArgs = Nothing)
        ctl.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing,
            {If(args Is Nothing, GetType(EventArgs), args.GetType())}, Nothing).Invoke(ctl, {If(args, EventArgs.Empty)})
    End Sub

    Sub Click(ctl As Control)
        Raise(ctl, "OnClick")
    End Sub

    Sub ClickCell(dgv As DataGridView, row As Integer)
        Raise(dgv, "OnCellClick", New DataGridViewCellEventArgs(0, row))
    End Sub

    ''' <summary>Runs act on the first open form that fits, from a timer of the UI thread.</summary>
    Sub WhenShown(fits As Func(Of Form, Boolean), act As Action(Of Form))
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If fits(f) Then
                                         tmr.Stop()
                                         act(f)
                                         Return
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    Sub CloseNextMessageBox()
        WhenShown(Function(f) f.GetType().Name.Contains("MessageBox"), Sub(f) f.Close())
    End Sub

    ''' <summary>A main form pointed at a new API folder, as "Ruta API" reads it.</summary>
    Function OpenApiFolder(Optional withJwt As Boolean = False) As FrmMain
        Dim dir = Path.Combine(Path.GetTempPath(), "api_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        Directory.CreateDirectory(Path.GetDirectoryName(Vars.strCfgFile))
        Dim frm As New FrmMain
        frm.ReadCFGData()
        frm.TxbPath.Text = dir
        Vars.SaveCFGData()
        frm.ReadCFGData()
        frm.ReadJWTSQLiteCfg()
        If withJwt Then
            frm.CreateDefaultJWTParameters()
            frm.ReadJWTSQLiteCfg()
        End If
        Return frm
    End Function

    ''' <summary>Saves a new API user through the users panel as "Nuevo..." then "Grabar" do.</summary>
    Sub AddUser(frm As FrmMain, name As String, roleIndex As Integer)
        Click(frm.BtnAddNew)
        frm.TxbUserName.Text = name
        frm.TxbName.Text = name & " Name"
        frm.TxbEmail.Text = name.ToLower & "@example.com"
        frm.CboRoles.SelectedIndex = roleIndex
        Click(frm.BtnSaveUsr)
    End Sub

End Module
