<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JInserirEditarPerguntaV2
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle37 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.cbxTipoDeReposta = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cbRespostaObrigatoria = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtPergunta = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtAdicionaOpcao = New Gizmox.WebGUI.Forms.TextBox()
        Me.dgvOpcoes = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DGCDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DGCApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtUp = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtDown = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.btnAdicionaOpcao = New Gizmox.WebGUI.Forms.Button()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button()
        Me.DGPergunta = New Gizmox.WebGUI.Forms.DataGridView()
        Me.ckb = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtPergunta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.xpandPergunta = New Gizmox.WebGUI.Forms.ExpandableGroupBox()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.xpandDadosPergunta = New Gizmox.WebGUI.Forms.ExpandableGroupBox()
        Me.xpandOpcoes = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.xpandRespostas = New Gizmox.WebGUI.Forms.ExpandableGroupBox()
        Me.DGResposta = New Gizmox.WebGUI.Forms.DataGridView()
        Me.ckbResposta = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtResposta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.ckbSubPergunta = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.dgvOpcoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGPergunta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xpandPergunta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xpandPergunta.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.xpandDadosPergunta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xpandDadosPergunta.SuspendLayout()
        Me.xpandOpcoes.SuspendLayout()
        CType(Me.xpandRespostas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xpandRespostas.SuspendLayout()
        CType(Me.DGResposta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'cbxTipoDeReposta
        '
        Me.cbxTipoDeReposta.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cbxTipoDeReposta.FormattingEnabled = True
        Me.cbxTipoDeReposta.Location = New System.Drawing.Point(114, 109)
        Me.cbxTipoDeReposta.Name = "cbxTipoDeReposta"
        Me.cbxTipoDeReposta.Size = New System.Drawing.Size(289, 21)
        Me.cbxTipoDeReposta.TabIndex = 2
        '
        'cbRespostaObrigatoria
        '
        Me.cbRespostaObrigatoria.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbRespostaObrigatoria.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cbRespostaObrigatoria.Location = New System.Drawing.Point(46, 138)
        Me.cbRespostaObrigatoria.Name = "cbRespostaObrigatoria"
        Me.cbRespostaObrigatoria.Size = New System.Drawing.Size(86, 20)
        Me.cbRespostaObrigatoria.TabIndex = 1
        Me.cbRespostaObrigatoria.Text = "Obrigatória"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(22, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(91, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Tipo de resposta"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(59, 37)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Pergunta"
        '
        'txtPergunta
        '
        Me.txtPergunta.Location = New System.Drawing.Point(113, 35)
        Me.txtPergunta.Multiline = True
        Me.txtPergunta.Name = "txtPergunta"
        Me.txtPergunta.Size = New System.Drawing.Size(290, 66)
        Me.txtPergunta.TabIndex = 0
        '
        'txtAdicionaOpcao
        '
        Me.txtAdicionaOpcao.Location = New System.Drawing.Point(113, 8)
        Me.txtAdicionaOpcao.Name = "txtAdicionaOpcao"
        Me.txtAdicionaOpcao.Size = New System.Drawing.Size(197, 20)
        Me.txtAdicionaOpcao.TabIndex = 11
        '
        'dgvOpcoes
        '
        Me.dgvOpcoes.AllowDrag = False
        Me.dgvOpcoes.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.dgvOpcoes.ColumnHeadersHeightSizeMode = Gizmox.WebGUI.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOpcoes.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DGCDescricao, Me.DGCApagar, Me.dgtUp, Me.dgtDown})
        Me.dgvOpcoes.Location = New System.Drawing.Point(9, 35)
        Me.dgvOpcoes.Name = "dgvOpcoes"
        Me.dgvOpcoes.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.dgvOpcoes.Size = New System.Drawing.Size(394, 200)
        Me.dgvOpcoes.TabIndex = 5
        '
        'DGCDescricao
        '
        Me.DGCDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCDescricao.DefaultCellStyle = DataGridViewCellStyle37
        Me.DGCDescricao.HeaderText = "Descrição"
        Me.DGCDescricao.Name = "DGCDescricao"
        '
        'DGCApagar
        '
        DataGridViewCellStyle38.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle38.NullValue = Nothing
        Me.DGCApagar.DefaultCellStyle = DataGridViewCellStyle38
        Me.DGCApagar.HeaderText = " "
        Me.DGCApagar.Name = "DGCApagar"
        Me.DGCApagar.Width = 20
        '
        'dgtUp
        '
        DataGridViewCellStyle39.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle39.NullValue = Nothing
        Me.dgtUp.DefaultCellStyle = DataGridViewCellStyle39
        Me.dgtUp.HeaderText = " "
        Me.dgtUp.Name = "dgtUp"
        Me.dgtUp.Width = 20
        '
        'dgtDown
        '
        DataGridViewCellStyle40.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle40.NullValue = Nothing
        Me.dgtDown.DefaultCellStyle = DataGridViewCellStyle40
        Me.dgtDown.HeaderText = " "
        Me.dgtDown.Name = "dgtDown"
        Me.dgtDown.Width = 20
        '
        'btnAdicionaOpcao
        '
        Me.btnAdicionaOpcao.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionaOpcao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionaOpcao.Location = New System.Drawing.Point(313, 7)
        Me.btnAdicionaOpcao.Name = "btnAdicionaOpcao"
        Me.btnAdicionaOpcao.Size = New System.Drawing.Size(90, 23)
        Me.btnAdicionaOpcao.TabIndex = 10
        Me.btnAdicionaOpcao.Text = "Adicionar "
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGravar.CustomTemplate = "btGuardarText"
        Me.btnGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Location = New System.Drawing.Point(312, 737)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(100, 23)
        Me.btnGravar.TabIndex = 10
        Me.btnGravar.Text = "Guardar"
        '
        'DGPergunta
        '
        Me.DGPergunta.AllowUserToAddRows = False
        Me.DGPergunta.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.ckb, Me.dgtPergunta})
        Me.DGPergunta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGPergunta.Location = New System.Drawing.Point(3, 56)
        Me.DGPergunta.Name = "DGPergunta"
        Me.DGPergunta.Size = New System.Drawing.Size(409, 91)
        Me.DGPergunta.TabIndex = 12
        '
        'ckb
        '
        DataGridViewCellStyle41.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle41.NullValue = False
        Me.ckb.DefaultCellStyle = DataGridViewCellStyle41
        Me.ckb.HeaderText = " "
        Me.ckb.Name = "ckb"
        Me.ckb.Width = 30
        '
        'dgtPergunta
        '
        Me.dgtPergunta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtPergunta.DefaultCellStyle = DataGridViewCellStyle42
        Me.dgtPergunta.HeaderText = "Pergunta"
        Me.dgtPergunta.Name = "dgtPergunta"
        Me.dgtPergunta.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 16)
        Me.Label1.Margin = New Gizmox.WebGUI.Forms.Padding(0, 10, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(409, 40)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Só é possível criar perguntas dependentes das que tiverem como tipo de resposta ""Op" & _
            "ção única"" ou ""Múltiplas opções"" e que constem da lista abaixo."
        '
        'xpandPergunta
        '
        Me.xpandPergunta.BackColor = System.Drawing.Color.Transparent
        Me.xpandPergunta.Controls.Add(Me.DGPergunta)
        Me.xpandPergunta.Controls.Add(Me.Label1)
        Me.xpandPergunta.CustomStyle = "X"
        Me.xpandPergunta.CustomTemplate = "already_styled"
        Me.xpandPergunta.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.xpandPergunta.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.xpandPergunta.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xpandPergunta.ForeColor = System.Drawing.Color.White
        Me.xpandPergunta.Location = New System.Drawing.Point(0, 0)
        Me.xpandPergunta.Name = "xpandPergunta"
        Me.xpandPergunta.Size = New System.Drawing.Size(415, 150)
        Me.xpandPergunta.TabIndex = 13
        Me.xpandPergunta.Text = "Selecione uma pergunta!"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.xpandDadosPergunta)
        Me.Panel1.Controls.Add(Me.xpandRespostas)
        Me.Panel1.Controls.Add(Me.xpandPergunta)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(415, 710)
        Me.Panel1.TabIndex = 14
        '
        'xpandDadosPergunta
        '
        Me.xpandDadosPergunta.BackColor = System.Drawing.Color.Transparent
        Me.xpandDadosPergunta.Controls.Add(Me.cbxTipoDeReposta)
        Me.xpandDadosPergunta.Controls.Add(Me.Label6)
        Me.xpandDadosPergunta.Controls.Add(Me.cbRespostaObrigatoria)
        Me.xpandDadosPergunta.Controls.Add(Me.txtPergunta)
        Me.xpandDadosPergunta.Controls.Add(Me.Label7)
        Me.xpandDadosPergunta.Controls.Add(Me.xpandOpcoes)
        Me.xpandDadosPergunta.CustomStyle = "X"
        Me.xpandDadosPergunta.CustomTemplate = "already_styled"
        Me.xpandDadosPergunta.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.xpandDadosPergunta.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.xpandDadosPergunta.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xpandDadosPergunta.Location = New System.Drawing.Point(0, 305)
        Me.xpandDadosPergunta.Name = "xpandDadosPergunta"
        Me.xpandDadosPergunta.Size = New System.Drawing.Size(415, 403)
        Me.xpandDadosPergunta.TabIndex = 13
        Me.xpandDadosPergunta.Text = "Pergunta"
        '
        'xpandOpcoes
        '
        Me.xpandOpcoes.Controls.Add(Me.Label2)
        Me.xpandOpcoes.Controls.Add(Me.txtAdicionaOpcao)
        Me.xpandOpcoes.Controls.Add(Me.dgvOpcoes)
        Me.xpandOpcoes.Controls.Add(Me.btnAdicionaOpcao)
        Me.xpandOpcoes.Location = New System.Drawing.Point(0, 161)
        Me.xpandOpcoes.Name = "xpandOpcoes"
        Me.xpandOpcoes.Size = New System.Drawing.Size(415, 237)
        Me.xpandOpcoes.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Opções de resposta"
        '
        'xpandRespostas
        '
        Me.xpandRespostas.BackColor = System.Drawing.Color.Transparent
        Me.xpandRespostas.Controls.Add(Me.DGResposta)
        Me.xpandRespostas.Controls.Add(Me.Label3)
        Me.xpandRespostas.CustomStyle = "X"
        Me.xpandRespostas.CustomTemplate = "already_styled"
        Me.xpandRespostas.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.xpandRespostas.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.xpandRespostas.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xpandRespostas.Location = New System.Drawing.Point(0, 150)
        Me.xpandRespostas.Name = "xpandRespostas"
        Me.xpandRespostas.Size = New System.Drawing.Size(415, 155)
        Me.xpandRespostas.TabIndex = 13
        Me.xpandRespostas.Text = "Selecione uma opção de resposta!"
        '
        'DGResposta
        '
        Me.DGResposta.AllowUserToAddRows = False
        Me.DGResposta.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.ckbResposta, Me.dgtResposta})
        Me.DGResposta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGResposta.Location = New System.Drawing.Point(3, 43)
        Me.DGResposta.Name = "DGResposta"
        Me.DGResposta.Size = New System.Drawing.Size(409, 109)
        Me.DGResposta.TabIndex = 12
        '
        'ckbResposta
        '
        DataGridViewCellStyle43.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle43.NullValue = False
        Me.ckbResposta.DefaultCellStyle = DataGridViewCellStyle43
        Me.ckbResposta.HeaderText = " "
        Me.ckbResposta.Name = "ckbResposta"
        Me.ckbResposta.Width = 30
        '
        'dgtResposta
        '
        Me.dgtResposta.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtResposta.DefaultCellStyle = DataGridViewCellStyle44
        Me.dgtResposta.HeaderText = "Opções de resposta"
        Me.dgtResposta.Name = "dgtResposta"
        Me.dgtResposta.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 16)
        Me.Label3.Margin = New Gizmox.WebGUI.Forms.Padding(0, 10, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(409, 27)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Escolher a opção de resposta que fará ativar a nova pergunta."
        '
        'ckbSubPergunta
        '
        Me.ckbSubPergunta.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ckbSubPergunta.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbSubPergunta.Location = New System.Drawing.Point(0, 0)
        Me.ckbSubPergunta.Name = "ckbSubPergunta"
        Me.ckbSubPergunta.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.ckbSubPergunta.Size = New System.Drawing.Size(415, 27)
        Me.ckbSubPergunta.TabIndex = 0
        Me.ckbSubPergunta.Text = "Pergunta dependente"
        '
        'JInserirEditarPerguntaV2
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.ckbSubPergunta)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(415, 764)
        Me.Text = "Configurar pergunta"
        CType(Me.dgvOpcoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGPergunta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xpandPergunta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xpandPergunta.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.xpandDadosPergunta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xpandDadosPergunta.ResumeLayout(False)
        Me.xpandOpcoes.ResumeLayout(False)
        CType(Me.xpandRespostas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xpandRespostas.ResumeLayout(False)
        CType(Me.DGResposta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents cbxTipoDeReposta As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cbRespostaObrigatoria As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtPergunta As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtAdicionaOpcao As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents dgvOpcoes As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents btnAdicionaOpcao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGCDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtUp As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtDown As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DGPergunta As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents ckb As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtPergunta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents xpandPergunta As Gizmox.WebGUI.Forms.ExpandableGroupBox
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents xpandDadosPergunta As Gizmox.WebGUI.Forms.ExpandableGroupBox
    Friend WithEvents xpandRespostas As Gizmox.WebGUI.Forms.ExpandableGroupBox
    Friend WithEvents ckbSubPergunta As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents DGResposta As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents ckbResposta As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtResposta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents xpandOpcoes As Gizmox.WebGUI.Forms.Panel
End Class
