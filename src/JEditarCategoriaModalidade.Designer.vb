<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEditarCategoriaModalidade
	Inherits InovarMais.Core.Web.FormBase

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Gizmox.WebGUI Form Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
		Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
		Me.txtAdicionaOpcao = New Gizmox.WebGUI.Forms.TextBox()
		Me.Label8 = New Gizmox.WebGUI.Forms.Label()
		Me.dgvOpcoes = New Gizmox.WebGUI.Forms.DataGridView()
		Me.dgtAtivo = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
		Me.dgtDescicao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
		Me.dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
		Me.dgtUp = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
		Me.dgtDown = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
		Me.btnAdicionaOpcao = New Gizmox.WebGUI.Forms.Button()
		Me.gbOpcoes = New Gizmox.WebGUI.Forms.GroupBox()
		CType(Me.dgvOpcoes, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbOpcoes.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnGravar
		'
		Me.btnGravar.CustomTemplate = "btGuardarText"
		Me.btnGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnGravar.Location = New System.Drawing.Point(280, 481)
		Me.btnGravar.Name = "btnGravar"
		Me.btnGravar.Size = New System.Drawing.Size(100, 23)
		Me.btnGravar.TabIndex = 10
		Me.btnGravar.Text = "Guardar"
		'
		'txtAdicionaOpcao
		'
		Me.txtAdicionaOpcao.Location = New System.Drawing.Point(109, 21)
		Me.txtAdicionaOpcao.Name = "txtAdicionaOpcao"
		Me.txtAdicionaOpcao.Size = New System.Drawing.Size(160, 20)
		Me.txtAdicionaOpcao.TabIndex = 11
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
		Me.Label8.Location = New System.Drawing.Point(14, 24)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(38, 13)
		Me.Label8.TabIndex = 0
		Me.Label8.Text = "Adicionar opção:"
		'
		'dgvOpcoes
		'
		Me.dgvOpcoes.AllowDrag = False
		Me.dgvOpcoes.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvOpcoes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtivo, Me.dgtDescicao, Me.dgtApagar, Me.dgtUp, Me.dgtDown})
		Me.dgvOpcoes.Location = New System.Drawing.Point(11, 46)
		Me.dgvOpcoes.Name = "dgvOpcoes"
		Me.dgvOpcoes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
		Me.dgvOpcoes.Size = New System.Drawing.Size(353, 413)
		Me.dgvOpcoes.TabIndex = 5
		'
		'dgtAtivo
		'
		DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle1.NullValue = False
		Me.dgtAtivo.DefaultCellStyle = DataGridViewCellStyle1
		Me.dgtAtivo.HeaderText = "Ativo"
		Me.dgtAtivo.Name = "dgtAtivo"
		Me.dgtAtivo.Width = 40
		'
		'dgtDescicao
		'
		Me.dgtDescicao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.dgtDescicao.DefaultCellStyle = DataGridViewCellStyle2
		Me.dgtDescicao.HeaderText = "Descrição"
		Me.dgtDescicao.Name = "dgtDescicao"
		'
		'dgtApagar
		'
		DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle3.NullValue = Nothing
		Me.dgtApagar.DefaultCellStyle = DataGridViewCellStyle3
		Me.dgtApagar.HeaderText = " "
		Me.dgtApagar.Name = "dgtApagar"
		Me.dgtApagar.Width = 25
		'
		'dgtUp
		'
		DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle4.NullValue = Nothing
		Me.dgtUp.DefaultCellStyle = DataGridViewCellStyle4
		Me.dgtUp.HeaderText = " "
		Me.dgtUp.Name = "dgtUp"
		Me.dgtUp.Width = 20
		'
		'dgtDown
		'
		DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle5.NullValue = Nothing
		Me.dgtDown.DefaultCellStyle = DataGridViewCellStyle5
		Me.dgtDown.HeaderText = " "
		Me.dgtDown.Name = "dgtDown"
		Me.dgtDown.Width = 20
		'
		'btnAdicionaOpcao
		'
		Me.btnAdicionaOpcao.CustomTemplate = "btFuncionalidade"
		Me.btnAdicionaOpcao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnAdicionaOpcao.Location = New System.Drawing.Point(274, 20)
		Me.btnAdicionaOpcao.Name = "btnAdicionaOpcao"
		Me.btnAdicionaOpcao.Size = New System.Drawing.Size(90, 23)
		Me.btnAdicionaOpcao.TabIndex = 10
		Me.btnAdicionaOpcao.Text = "Adicionar "
		'
		'gbOpcoes
		'
		Me.gbOpcoes.Controls.Add(Me.txtAdicionaOpcao)
		Me.gbOpcoes.Controls.Add(Me.Label8)
		Me.gbOpcoes.Controls.Add(Me.dgvOpcoes)
		Me.gbOpcoes.Controls.Add(Me.btnAdicionaOpcao)
		Me.gbOpcoes.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
		Me.gbOpcoes.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
		Me.gbOpcoes.Location = New System.Drawing.Point(9, 9)
		Me.gbOpcoes.Name = "gbOpcoes"
		Me.gbOpcoes.Size = New System.Drawing.Size(371, 467)
		Me.gbOpcoes.TabIndex = 9
		Me.gbOpcoes.TabStop = False
		Me.gbOpcoes.Text = "Opções de resposta"
		'
		'JEditarCategoriaModalidade
		'
		Me.Controls.Add(Me.gbOpcoes)
		Me.Controls.Add(Me.btnGravar)
		Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
		Me.Size = New System.Drawing.Size(389, 513)
		Me.Text = "Editar categorias/modalidades"
		CType(Me.dgvOpcoes, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbOpcoes.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
	Friend WithEvents txtAdicionaOpcao As Gizmox.WebGUI.Forms.TextBox
	Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
	Friend WithEvents dgvOpcoes As Gizmox.WebGUI.Forms.DataGridView
	Friend WithEvents btnAdicionaOpcao As Gizmox.WebGUI.Forms.Button
	Friend WithEvents gbOpcoes As Gizmox.WebGUI.Forms.GroupBox
	Friend WithEvents dgtAtivo As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents dgtDescicao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
	Friend WithEvents dgtApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
	Friend WithEvents dgtUp As Gizmox.WebGUI.Forms.DataGridViewImageColumn
	Friend WithEvents dgtDown As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
