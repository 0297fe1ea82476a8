<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuPropostas
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtTemAnexo = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcAvaliar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcDevolver = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcAprovar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcPublicar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcCancelar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcHistorico = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.funcLock = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.btnConfigurarColunas = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.lblCount = New Gizmox.WebGUI.Forms.Label()
        Me.btFilterSet = New Gizmox.WebGUI.Forms.Button()
        Me.btClearFilter = New Gizmox.WebGUI.Forms.Button()
        Me.Button1 = New Gizmox.WebGUI.Forms.Button()
        Me.btWarnings = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbEstado = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbOrdem = New Gizmox.WebGUI.Forms.ComboBox()
        Me.txtPesquisa = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.btPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblNRegistos = New Gizmox.WebGUI.Forms.Label()
        Me.PAFiltragem = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.ckbDatas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.dtpInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dtpFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.ckbPlurianuais = New Gizmox.WebGUI.Forms.CheckBox()
        Me.txtProponente = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.btTrocarProponente = New Gizmox.WebGUI.Forms.Button()
        Me.btMultitask = New Gizmox.WebGUI.Forms.Button()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Splitter1 = New Gizmox.WebGUI.Forms.Splitter()
        Me.PADinamizador = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.DGDinamizador = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAvalDino = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtScroll2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PAFiltragem.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PADinamizador.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.DGDinamizador, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = Global.System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New Global.System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = Global.System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.FormatProvider = New Global.System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.Padding = New Gizmox.WebGUI.Forms.Padding(2, 2, 0, 0)
        DataGridViewCellStyle1.SelectionBackColor = Global.System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = Global.System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.ColumnHeadersHeight = 60
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtTemAnexo, Me.funcApagar, Me.funcEditar, Me.funcAvaliar, Me.funcDevolver, Me.funcAprovar, Me.funcPublicar, Me.funcCancelar, Me.funcHistorico, Me.funcImprimir, Me.funcLock, Me.dgtScroll})
        Me.DG.CustomTemplate = "Proposta"
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = Global.System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New Global.System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle8.ForeColor = Global.System.Drawing.Color.Black
        DataGridViewCellStyle8.FormatProvider = New Global.System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle8.SelectionBackColor = Global.System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = Global.System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.DefaultCellStyle = DataGridViewCellStyle8
        Me.DG.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DG.Location = New Global.System.Drawing.Point(10, 10)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersWidth = 10
        DataGridViewCellStyle19.FormatProvider = New Global.System.Globalization.CultureInfo("pt-PT")
        Me.DG.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.DG.ShowColumnChooser = True
        Me.DG.Size = New Global.System.Drawing.Size(1159, 444)
        Me.DG.TabIndex = 0
        '
        'dgtTemAnexo
        '
        Me.dgtTemAnexo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = Nothing
        Me.dgtTemAnexo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtTemAnexo.HeaderText = " "
        Me.dgtTemAnexo.MinimumWidth = 22
        Me.dgtTemAnexo.Name = "dgtTemAnexo"
        Me.dgtTemAnexo.ToolTipText = "Anexos"
        Me.dgtTemAnexo.Width = 22
        '
        'funcApagar
        '
        Me.funcApagar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = Nothing
        Me.funcApagar.DefaultCellStyle = DataGridViewCellStyle7
        Me.funcApagar.FillWeight = 20.0!
        Me.funcApagar.HeaderText = " "
        Me.funcApagar.MinimumWidth = 22
        Me.funcApagar.Name = "funcApagar"
        Me.funcApagar.ToolTipText = "Remover"
        Me.funcApagar.Width = 22
        '
        'funcEditar
        '
        Me.funcEditar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.NullValue = Nothing
        Me.funcEditar.DefaultCellStyle = DataGridViewCellStyle17
        Me.funcEditar.FillWeight = 20.0!
        Me.funcEditar.HeaderText = " "
        Me.funcEditar.MinimumWidth = 22
        Me.funcEditar.Name = "funcEditar"
        Me.funcEditar.ToolTipText = "Editar"
        Me.funcEditar.Width = 22
        '
        'funcAvaliar
        '
        Me.funcAvaliar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle21.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.NullValue = Nothing
        Me.funcAvaliar.DefaultCellStyle = DataGridViewCellStyle21
        Me.funcAvaliar.FillWeight = 20.0!
        Me.funcAvaliar.HeaderText = " "
        Me.funcAvaliar.MinimumWidth = 22
        Me.funcAvaliar.Name = "funcAvaliar"
        Me.funcAvaliar.ToolTipText = "Avaliar"
        Me.funcAvaliar.Width = 22
        '
        'funcDevolver
        '
        Me.funcDevolver.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle24.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.NullValue = Nothing
        Me.funcDevolver.DefaultCellStyle = DataGridViewCellStyle24
        Me.funcDevolver.FillWeight = 20.0!
        Me.funcDevolver.HeaderText = " "
        Me.funcDevolver.MinimumWidth = 22
        Me.funcDevolver.Name = "funcDevolver"
        Me.funcDevolver.ToolTipText = "Devolver ou reverter estado para aprovada"
        Me.funcDevolver.Width = 22
        '
        'funcAprovar
        '
        Me.funcAprovar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle20.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.NullValue = Nothing
        Me.funcAprovar.DefaultCellStyle = DataGridViewCellStyle20
        Me.funcAprovar.FillWeight = 20.0!
        Me.funcAprovar.HeaderText = " "
        Me.funcAprovar.MinimumWidth = 22
        Me.funcAprovar.Name = "funcAprovar"
        Me.funcAprovar.ToolTipText = "Aprovar"
        Me.funcAprovar.Width = 22
        '
        'funcPublicar
        '
        Me.funcPublicar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle22.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.NullValue = Nothing
        Me.funcPublicar.DefaultCellStyle = DataGridViewCellStyle22
        Me.funcPublicar.FillWeight = 20.0!
        Me.funcPublicar.HeaderText = " "
        Me.funcPublicar.MinimumWidth = 22
        Me.funcPublicar.Name = "funcPublicar"
        Me.funcPublicar.ToolTipText = "Publicar/Ocultar"
        Me.funcPublicar.Width = 22
        '
        'funcCancelar
        '
        Me.funcCancelar.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = Nothing
        Me.funcCancelar.DefaultCellStyle = DataGridViewCellStyle12
        Me.funcCancelar.HeaderText = " "
        Me.funcCancelar.Name = "funcCancelar"
        Me.funcCancelar.ToolTipText = "Cancelar"
        Me.funcCancelar.Width = 22
        '
        'funcHistorico
        '
        Me.funcHistorico.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.funcHistorico.DefaultCellStyle = DataGridViewCellStyle3
        Me.funcHistorico.HeaderText = " "
        Me.funcHistorico.Name = "funcHistorico"
        Me.funcHistorico.ToolTipText = "Ver histórico"
        Me.funcHistorico.Width = 22
        '
        'funcImprimir
        '
        Me.funcImprimir.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = Nothing
        Me.funcImprimir.DefaultCellStyle = DataGridViewCellStyle4
        Me.funcImprimir.HeaderText = " "
        Me.funcImprimir.Name = "funcImprimir"
        Me.funcImprimir.ToolTipText = "Imprimir"
        Me.funcImprimir.Width = 22
        '
        'funcLock
        '
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = Nothing
        Me.funcLock.DefaultCellStyle = DataGridViewCellStyle5
        Me.funcLock.HeaderText = " "
        Me.funcLock.Name = "funcLock"
        Me.funcLock.ToolTipText = "Encerrar avaliação dos participantes"
        Me.funcLock.Width = 22
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtScroll.HeaderText = " "
        Me.dgtScroll.Name = "dgtScroll"
        Me.dgtScroll.Width = 22
        '
        'btnAdicionar
        '
        Me.btnAdicionar.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionar.Location = New Global.System.Drawing.Point(1069, 3)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New Global.System.Drawing.Size(100, 23)
        Me.btnAdicionar.TabIndex = 1
        Me.btnAdicionar.Text = "Propor atividade"
        '
        'btnConfigurarColunas
        '
        Me.btnConfigurarColunas.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.btnConfigurarColunas.BackColor = Global.System.Drawing.Color.White
        Me.btnConfigurarColunas.CustomTemplate = "btSetings"
        Me.btnConfigurarColunas.Location = New Global.System.Drawing.Point(1146, 10)
        Me.btnConfigurarColunas.Name = "btnConfigurarColunas"
        Me.btnConfigurarColunas.Size = New Global.System.Drawing.Size(23, 23)
        Me.btnConfigurarColunas.TabIndex = 1
        Me.btnConfigurarColunas.Text = "C"
        Me.ToolTip1.SetToolTip(Me.btnConfigurarColunas, "Configurar visibilidade das colunas")
        '
        'lblCount
        '
        Me.lblCount.BackColor = Global.System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.lblCount.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(Global.System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer)))
        Me.lblCount.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblCount.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblCount.Font = New Global.System.Drawing.Font("Trebuchet MS", 8.25!, Global.System.Drawing.FontStyle.Bold, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = Global.System.Drawing.Color.White
        Me.lblCount.Location = New Global.System.Drawing.Point(0, 0)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.lblCount.Size = New Global.System.Drawing.Size(1179, 20)
        Me.lblCount.TabIndex = 0
        Me.lblCount.Text = "Atividades em que sou dinamizador"
        Me.lblCount.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCount, "Clique para expandir ou arraste")
        '
        'btFilterSet
        '
        Me.btFilterSet.CustomTemplate = "btSearch"
        Me.btFilterSet.Location = New Global.System.Drawing.Point(856, 5)
        Me.btFilterSet.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.btFilterSet.Name = "btFilterSet"
        Me.btFilterSet.Size = New Global.System.Drawing.Size(23, 23)
        Me.btFilterSet.TabIndex = 7
        Me.btFilterSet.Text = "Button2"
        Me.ToolTip1.SetToolTip(Me.btFilterSet, "Pesquisar")
        '
        'btClearFilter
        '
        Me.btClearFilter.CustomTemplate = "btLimpar"
        Me.btClearFilter.Location = New Global.System.Drawing.Point(879, 5)
        Me.btClearFilter.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.btClearFilter.Name = "btClearFilter"
        Me.btClearFilter.Size = New Global.System.Drawing.Size(23, 23)
        Me.btClearFilter.TabIndex = 7
        Me.btClearFilter.Text = "Button1"
        Me.ToolTip1.SetToolTip(Me.btClearFilter, "Limpar filtro")
        '
        'Button1
        '
        Me.Button1.CustomTemplate = "btFuncionalidade"
        Me.Button1.Location = New Global.System.Drawing.Point(481, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New Global.System.Drawing.Size(35, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "PE"
        Me.ToolTip1.SetToolTip(Me.Button1, "Consultar objetivos do projeto educativo")
        '
        'btWarnings
        '
        Me.btWarnings.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.btWarnings.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.btWarnings.Location = New Global.System.Drawing.Point(760, 3)
        Me.btWarnings.Name = "btWarnings"
        Me.btWarnings.Size = New Global.System.Drawing.Size(24, 24)
        Me.btWarnings.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btWarnings, "Alertas")
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label1.Font = New Global.System.Drawing.Font("Tahoma", 8.25!, Global.System.Drawing.FontStyle.Italic, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New Global.System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New Global.System.Drawing.Size(616, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Para ajustar a altura de uma linha, clique e arraste no início da tabela a separa" & _
            "ção entre linhas"
        Me.Label1.TextAlign = Global.System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbEstado
        '
        Me.cmbEstado.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.cmbEstado.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstado.FormattingEnabled = True
        Me.cmbEstado.Location = New Global.System.Drawing.Point(958, 5)
        Me.cmbEstado.Name = "cmbEstado"
        Me.cmbEstado.Size = New Global.System.Drawing.Size(106, 21)
        Me.cmbEstado.TabIndex = 3
        '
        'cmbOrdem
        '
        Me.cmbOrdem.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.cmbOrdem.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdem.FormattingEnabled = True
        Me.cmbOrdem.Location = New Global.System.Drawing.Point(789, 5)
        Me.cmbOrdem.Name = "cmbOrdem"
        Me.cmbOrdem.Size = New Global.System.Drawing.Size(164, 21)
        Me.cmbOrdem.TabIndex = 3
        '
        'txtPesquisa
        '
        Me.txtPesquisa.CustomStyle = "Watermark"
        Me.txtPesquisa.Location = New Global.System.Drawing.Point(11, 5)
        Me.txtPesquisa.Message = "Pesquisa… (digitar o texto a procurar)"
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New Global.System.Drawing.Size(439, 20)
        Me.txtPesquisa.TabIndex = 4
        '
        'btPesquisa
        '
        Me.btPesquisa.CustomTemplate = "btSearch"
        Me.btPesquisa.Location = New Global.System.Drawing.Point(453, 3)
        Me.btPesquisa.Name = "btPesquisa"
        Me.btPesquisa.Size = New Global.System.Drawing.Size(23, 23)
        Me.btPesquisa.TabIndex = 7
        Me.btPesquisa.Text = "Button1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.PAFiltragem)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New Global.System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New Global.System.Drawing.Size(1179, 542)
        Me.Panel1.TabIndex = 8
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnConfigurarColunas)
        Me.Panel4.Controls.Add(Me.DG)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel4.DockPadding.All = 10
        Me.Panel4.Location = New Global.System.Drawing.Point(0, 58)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New Gizmox.WebGUI.Forms.Padding(10)
        Me.Panel4.Size = New Global.System.Drawing.Size(1179, 484)
        Me.Panel4.TabIndex = 8
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.lblNRegistos)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel5.Location = New Global.System.Drawing.Point(10, 454)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New Global.System.Drawing.Size(1159, 20)
        Me.Panel5.TabIndex = 3
        '
        'lblNRegistos
        '
        Me.lblNRegistos.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblNRegistos.Font = New Global.System.Drawing.Font("Tahoma", 8.25!, Global.System.Drawing.FontStyle.Regular, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNRegistos.Location = New Global.System.Drawing.Point(1018, 0)
        Me.lblNRegistos.Name = "lblNRegistos"
        Me.lblNRegistos.Size = New Global.System.Drawing.Size(141, 20)
        Me.lblNRegistos.TabIndex = 2
        Me.lblNRegistos.Text = "1000 registo(s)"
        Me.lblNRegistos.TextAlign = Global.System.Drawing.ContentAlignment.MiddleRight
        '
        'PAFiltragem
        '
        Me.PAFiltragem.Controls.Add(Me.Panel2)
        Me.PAFiltragem.Controls.Add(Me.ckbPlurianuais)
        Me.PAFiltragem.Controls.Add(Me.txtProponente)
        Me.PAFiltragem.Controls.Add(Me.btFilterSet)
        Me.PAFiltragem.Controls.Add(Me.btClearFilter)
        Me.PAFiltragem.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAFiltragem.Location = New Global.System.Drawing.Point(0, 29)
        Me.PAFiltragem.Margin = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.PAFiltragem.Name = "PAFiltragem"
        Me.PAFiltragem.Size = New Global.System.Drawing.Size(1179, 29)
        Me.PAFiltragem.TabIndex = 8
        Me.PAFiltragem.Visible = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = Global.System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ckbDatas)
        Me.Panel2.Controls.Add(Me.dtpInicio)
        Me.Panel2.Controls.Add(Me.dtpFim)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Location = New Global.System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New Global.System.Drawing.Size(305, 29)
        Me.Panel2.TabIndex = 0
        '
        'ckbDatas
        '
        Me.ckbDatas.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.ckbDatas.Font = New Global.System.Drawing.Font("Tahoma", 8.25!, Global.System.Drawing.FontStyle.Regular, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbDatas.Location = New Global.System.Drawing.Point(0, 0)
        Me.ckbDatas.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.ckbDatas.Name = "ckbDatas"
        Me.ckbDatas.Size = New Global.System.Drawing.Size(82, 27)
        Me.ckbDatas.TabIndex = 2
        Me.ckbDatas.Text = "Realização:"
        '
        'dtpInicio
        '
        Me.dtpInicio.CustomFormat = ""
        Me.dtpInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtpInicio.Location = New Global.System.Drawing.Point(83, 2)
        Me.dtpInicio.Margin = New Gizmox.WebGUI.Forms.Padding(0, 2, 0, 0)
        Me.dtpInicio.Name = "dtpInicio"
        Me.dtpInicio.Size = New Global.System.Drawing.Size(96, 21)
        Me.dtpInicio.TabIndex = 0
        '
        'dtpFim
        '
        Me.dtpFim.CustomFormat = ""
        Me.dtpFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtpFim.Location = New Global.System.Drawing.Point(199, 2)
        Me.dtpFim.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.dtpFim.Name = "dtpFim"
        Me.dtpFim.Size = New Global.System.Drawing.Size(96, 21)
        Me.dtpFim.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Font = New Global.System.Drawing.Font("Tahoma", 8.25!, Global.System.Drawing.FontStyle.Regular, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New Global.System.Drawing.Point(179, 2)
        Me.Label2.Margin = New Gizmox.WebGUI.Forms.Padding(0, 2, 0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New Global.System.Drawing.Size(20, 21)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "a"
        Me.Label2.TextAlign = Global.System.Drawing.ContentAlignment.MiddleCenter
        '
        'ckbPlurianuais
        '
        Me.ckbPlurianuais.Font = New Global.System.Drawing.Font("Tahoma", 8.25!, Global.System.Drawing.FontStyle.Regular, Global.System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbPlurianuais.Location = New Global.System.Drawing.Point(315, 0)
        Me.ckbPlurianuais.Margin = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ckbPlurianuais.Name = "ckbPlurianuais"
        Me.ckbPlurianuais.Size = New Global.System.Drawing.Size(79, 29)
        Me.ckbPlurianuais.TabIndex = 2
        Me.ckbPlurianuais.Text = "Plurianuais"
        '
        'txtProponente
        '
        Me.txtProponente.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.txtProponente.CustomStyle = "Watermark"
        Me.txtProponente.Location = New Global.System.Drawing.Point(404, 5)
        Me.txtProponente.Margin = New Gizmox.WebGUI.Forms.Padding(10, 5, 3, 3)
        Me.txtProponente.Message = "Pesquisa por proponente"
        Me.txtProponente.Name = "txtProponente"
        Me.txtProponente.Size = New Global.System.Drawing.Size(449, 20)
        Me.txtProponente.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btWarnings)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.txtPesquisa)
        Me.Panel3.Controls.Add(Me.cmbEstado)
        Me.Panel3.Controls.Add(Me.cmbOrdem)
        Me.Panel3.Controls.Add(Me.btnAdicionar)
        Me.Panel3.Controls.Add(Me.btPesquisa)
        Me.Panel3.Controls.Add(Me.btTrocarProponente)
        Me.Panel3.Controls.Add(Me.btMultitask)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel3.Location = New Global.System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New Global.System.Drawing.Size(1179, 29)
        Me.Panel3.TabIndex = 8
        '
        'btTrocarProponente
        '
        Me.btTrocarProponente.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.btTrocarProponente.CustomTemplate = "btFuncionalidade"
        Me.btTrocarProponente.Location = New Global.System.Drawing.Point(1070, 2)
        Me.btTrocarProponente.Name = "btTrocarProponente"
        Me.btTrocarProponente.Size = New Global.System.Drawing.Size(100, 23)
        Me.btTrocarProponente.TabIndex = 1
        Me.btTrocarProponente.Text = "Mudar proponente"
        '
        'btMultitask
        '
        Me.btMultitask.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.btMultitask.CustomTemplate = "btFuncionalidade"
        Me.btMultitask.Location = New Global.System.Drawing.Point(1069, 3)
        Me.btMultitask.Name = "btMultitask"
        Me.btMultitask.Size = New Global.System.Drawing.Size(100, 23)
        Me.btMultitask.TabIndex = 1
        Me.btMultitask.Text = "Ações em massa"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = Global.System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Splitter1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New Global.System.Drawing.Point(0, 542)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New Global.System.Drawing.Size(1179, 3)
        Me.Splitter1.TabIndex = 9
        Me.Splitter1.TabStop = False
        Me.Splitter1.Text = "Atividade as"
        '
        'PADinamizador
        '
        Me.PADinamizador.Controls.Add(Me.Panel6)
        Me.PADinamizador.Controls.Add(Me.lblCount)
        Me.PADinamizador.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PADinamizador.Location = New Global.System.Drawing.Point(0, 545)
        Me.PADinamizador.Name = "PADinamizador"
        Me.PADinamizador.Size = New Global.System.Drawing.Size(1179, 79)
        Me.PADinamizador.TabIndex = 10
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.DGDinamizador)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel6.DockPadding.All = 10
        Me.Panel6.Location = New Global.System.Drawing.Point(0, 20)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New Gizmox.WebGUI.Forms.Padding(10)
        Me.Panel6.Size = New Global.System.Drawing.Size(1179, 59)
        Me.Panel6.TabIndex = 2
        '
        'DGDinamizador
        '
        Me.DGDinamizador.AllowUserToAddRows = False
        Me.DGDinamizador.AllowUserToDeleteRows = False
        Me.DGDinamizador.AllowUserToResizeColumns = False
        Me.DGDinamizador.AllowUserToResizeRows = False
        Me.DGDinamizador.ColumnHeadersHeight = 30
        Me.DGDinamizador.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAvalDino, Me.dgtScroll2})
        Me.DGDinamizador.CustomTemplate = "Proposta"
        Me.DGDinamizador.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DGDinamizador.Location = New Global.System.Drawing.Point(10, 10)
        Me.DGDinamizador.Name = "DGDinamizador"
        Me.DGDinamizador.Size = New Global.System.Drawing.Size(1159, 39)
        Me.DGDinamizador.TabIndex = 1
        '
        'dgtAvalDino
        '
        DataGridViewCellStyle13.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.NullValue = Nothing
        Me.dgtAvalDino.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtAvalDino.HeaderText = " "
        Me.dgtAvalDino.Name = "dgtAvalDino"
        Me.dgtAvalDino.Width = 22
        '
        'dgtScroll2
        '
        Me.dgtScroll2.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgtScroll2.HeaderText = " "
        Me.dgtScroll2.Name = "dgtScroll2"
        Me.dgtScroll2.Width = 22
        '
        'MenuPropostas
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PADinamizador)
        Me.Size = New Global.System.Drawing.Size(1179, 624)
        Me.Text = "Dossier de propostas"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PAFiltragem.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.PADinamizador.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.DGDinamizador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents funcApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents funcEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcDevolver As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcAprovar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcAvaliar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcPublicar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btnConfigurarColunas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgtTemAnexo As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcCancelar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcHistorico As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funcImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbEstado As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbOrdem As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtPesquisa As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents btPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents funcLock As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Splitter1 As Gizmox.WebGUI.Forms.Splitter
    Friend WithEvents PADinamizador As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblCount As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DGDinamizador As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtAvalDino As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btMultitask As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btTrocarProponente As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PAFiltragem As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents btFilterSet As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btClearFilter As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtpFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtpInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ckbDatas As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ckbPlurianuais As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents txtProponente As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents Button1 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblNRegistos As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btWarnings As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents dgtScroll2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
End Class
