<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JInserirEditarPergunta
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.cbxTipoDeReposta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cbRespostaObrigatoria = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtPergunta = New Gizmox.WebGUI.Forms.TextBox()
        Me.gbOpcoes = New Gizmox.WebGUI.Forms.GroupBox()
        Me.txtAdicionaOpcao = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.dgvOpcoes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DGCDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DGCApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.btnAdicionaOpcao = New Gizmox.WebGUI.Forms.Button()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
        Me.dgtUp = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtDown = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.GroupBox1.SuspendLayout()
        Me.gbOpcoes.SuspendLayout()
        CType(Me.dgvOpcoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbxTipoDeReposta)
        Me.GroupBox1.Controls.Add(Me.cbRespostaObrigatoria)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtPergunta)
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(371, 166)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pergunta"
        '
        'cbxTipoDeReposta
        '
        Me.cbxTipoDeReposta.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cbxTipoDeReposta.FormattingEnabled = True
        Me.cbxTipoDeReposta.Location = New System.Drawing.Point(112, 102)
        Me.cbxTipoDeReposta.Name = "cbxTipoDeReposta"
        Me.cbxTipoDeReposta.Size = New System.Drawing.Size(252, 21)
        Me.cbxTipoDeReposta.TabIndex = 2
        '
        'cbRespostaObrigatoria
        '
        Me.cbRespostaObrigatoria.AutoSize = True
        Me.cbRespostaObrigatoria.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbRespostaObrigatoria.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cbRespostaObrigatoria.Location = New System.Drawing.Point(43, 132)
        Me.cbRespostaObrigatoria.Name = "cbRespostaObrigatoria"
        Me.cbRespostaObrigatoria.Size = New System.Drawing.Size(86, 20)
        Me.cbRespostaObrigatoria.TabIndex = 1
        Me.cbRespostaObrigatoria.Text = "Obrigatória"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(16, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tipo de resposta"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(51, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Pergunta"
        '
        'txtPergunta
        '
        Me.txtPergunta.Location = New System.Drawing.Point(111, 23)
        Me.txtPergunta.Multiline = True
        Me.txtPergunta.Name = "txtPergunta"
        Me.txtPergunta.Size = New System.Drawing.Size(254, 72)
        Me.txtPergunta.TabIndex = 0
        '
        'gbOpcoes
        '
        Me.gbOpcoes.Controls.Add(Me.txtAdicionaOpcao)
        Me.gbOpcoes.Controls.Add(Me.Label8)
        Me.gbOpcoes.Controls.Add(Me.dgvOpcoes)
        Me.gbOpcoes.Controls.Add(Me.btnAdicionaOpcao)
        Me.gbOpcoes.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.gbOpcoes.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.gbOpcoes.Location = New System.Drawing.Point(10, 187)
        Me.gbOpcoes.Name = "gbOpcoes"
        Me.gbOpcoes.Size = New System.Drawing.Size(371, 223)
        Me.gbOpcoes.TabIndex = 9
        Me.gbOpcoes.TabStop = False
        Me.gbOpcoes.Text = "Opções de resposta"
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
        Me.dgvOpcoes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DGCDescricao, Me.DGCApagar, Me.dgtUp, Me.dgtDown})
        Me.dgvOpcoes.Location = New System.Drawing.Point(11, 46)
        Me.dgvOpcoes.Name = "dgvOpcoes"
        Me.dgvOpcoes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgvOpcoes.Size = New System.Drawing.Size(353, 171)
        Me.dgvOpcoes.TabIndex = 5
        '
        'DGCDescricao
        '
        Me.DGCDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCDescricao.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGCDescricao.HeaderText = "Descrição"
        Me.DGCDescricao.Name = "DGCDescricao"
        '
        'DGCApagar
        '
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DGCApagar.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGCApagar.HeaderText = " "
        Me.DGCApagar.Name = "DGCApagar"
        Me.DGCApagar.Width = 20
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
        'btnGravar
        '
        Me.btnGravar.CustomTemplate = "btGuardarText"
        Me.btnGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Location = New System.Drawing.Point(281, 420)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(100, 23)
        Me.btnGravar.TabIndex = 10
        Me.btnGravar.Text = "Guardar"
        '
        'dgtUp
        '
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.dgtUp.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtUp.HeaderText = " "
        Me.dgtUp.Name = "dgtUp"
        Me.dgtUp.Width = 20
        '
        'dgtDown
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = Nothing
        Me.dgtDown.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtDown.HeaderText = " "
        Me.dgtDown.Name = "dgtDown"
        Me.dgtDown.Width = 20
        '
        'JInserirEditarPergunta
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.gbOpcoes)
        Me.Controls.Add(Me.GroupBox1)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(390, 453)
        Me.Text = "Configurar pergunta"
        Me.GroupBox1.ResumeLayout(False)
        Me.gbOpcoes.ResumeLayout(False)
        CType(Me.dgvOpcoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents cbxTipoDeReposta As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cbRespostaObrigatoria As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtPergunta As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents gbOpcoes As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents txtAdicionaOpcao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgvOpcoes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents btnAdicionaOpcao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGCDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtUp As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtDown As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
