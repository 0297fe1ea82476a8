<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigPeriodosEquivalencia
	Inherits InovarMais.Core.Web.FormBase

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
	Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
	Friend WithEvents dgtMomento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Friend WithEvents dgtEq As Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
		Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
		Me.dgtMomento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtEq = New Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn()
		CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'btnGuardar
		'
		Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
		Me.btnGuardar.CustomTemplate = "btGuardarText"
		Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnGuardar.Location = New System.Drawing.Point(175, 252)
		Me.btnGuardar.Name = "btnGuardar"
		Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
		Me.btnGuardar.TabIndex = 1
		Me.btnGuardar.Text = "Guardar"
		'
		'DG
		'
		Me.DG.AllowUserToAddRows = False
		Me.DG.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
		Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtMomento, Me.dgtEq})
		Me.DG.Location = New System.Drawing.Point(9, 9)
		Me.DG.Name = "DG"
		Me.DG.Size = New System.Drawing.Size(267, 236)
		Me.DG.TabIndex = 2
		'
		'dgtMomento
		'
		Me.dgtMomento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.dgtMomento.DefaultCellStyle = DataGridViewCellStyle1
		Me.dgtMomento.HeaderText = "Período"
		Me.dgtMomento.Name = "dgtMomento"
		Me.dgtMomento.ReadOnly = True
		'
		'dgtEq
		'
		Me.dgtEq.DefaultCellStyle = DataGridViewCellStyle2
		Me.dgtEq.DisplayStyleForCurrentCellOnly = True
		Me.dgtEq.HeaderText = "Equivalência"
		Me.dgtEq.Name = "dgtEq"
		'
		'JConfigPeriodosEquivalencia
		'
		Me.Controls.Add(Me.DG)
		Me.Controls.Add(Me.btnGuardar)
		Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
		Me.Size = New System.Drawing.Size(284, 284)
		Me.Text = "Configuração do calendário escolar"
		CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
