<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmValidaciones
	Inherits System.Windows.Forms.Form

	'Form reemplaza a Dispose para limpiar la lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Requerido por el Diseñador de Windows Forms
	Private components As System.ComponentModel.IContainer

	'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
	'Se puede modificar usando el Diseñador de Windows Forms.  
	'No lo modifique con el editor de código.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.DGVTokens = New System.Windows.Forms.DataGridView()
		Me.ChkUtc = New System.Windows.Forms.CheckBox()
		CType(Me.DGVTokens, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DGVTokens
		'
		Me.DGVTokens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.DGVTokens.Location = New System.Drawing.Point(12, 12)
		Me.DGVTokens.Name = "DGVTokens"
		Me.DGVTokens.Size = New System.Drawing.Size(776, 396)
		Me.DGVTokens.TabIndex = 1
		'
		'ChkUtc
		'
		Me.ChkUtc.AutoSize = True
		Me.ChkUtc.Location = New System.Drawing.Point(12, 414)
		Me.ChkUtc.Name = "ChkUtc"
		Me.ChkUtc.Size = New System.Drawing.Size(86, 17)
		Me.ChkUtc.TabIndex = 9
		Me.ChkUtc.Text = "Hora Local"
		Me.ChkUtc.UseVisualStyleBackColor = True
		'
		'FrmValidaciones
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(800, 450)
		Me.Controls.Add(Me.ChkUtc)
		Me.Controls.Add(Me.DGVTokens)
		Me.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmValidaciones"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "FrmValidaciones"
		CType(Me.DGVTokens, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents DGVTokens As DataGridView
	Friend WithEvents ChkUtc As CheckBox
End Class
