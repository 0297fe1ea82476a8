<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuUniversoEscolar
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle57 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle65 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAlert = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAno = New Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn()
        Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEscola = New Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn()
        Me.dgtAlunos = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDT = New Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn()
        Me.dgtEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btnEscolas = New Gizmox.WebGUI.Forms.Button()
        Me.btSinc = New Gizmox.WebGUI.Forms.Button()
        Me.btImpExcel = New Gizmox.WebGUI.Forms.Button()
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.btOpenPicker = New Gizmox.WebGUI.Forms.Button()
        Me.ckbDatas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAlert, Me.dgtAno, Me.dgtTurma, Me.dgtEscola, Me.dgtAlunos, Me.dgtDT, Me.dgtEditar, Me.dgtApagar, Me.dgtScroll})
        Me.DG.Location = New System.Drawing.Point(10, 38)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersVisible = False
        Me.DG.Size = New System.Drawing.Size(979, 284)
        Me.DG.TabIndex = 0
        '
        'dgtAlert
        '
        Me.dgtAlert.DefaultCellStyle = DataGridViewCellStyle57
        Me.dgtAlert.HeaderText = " "
        Me.dgtAlert.Name = "dgtAlert"
        Me.dgtAlert.ReadOnly = True
        Me.dgtAlert.Width = 10
        '
        'dgtAno
        '
        Me.dgtAno.DefaultCellStyle = DataGridViewCellStyle58
        Me.dgtAno.DisplayStyleForCurrentCellOnly = True
        Me.dgtAno.HeaderText = "Ano"
        Me.dgtAno.Name = "dgtAno"
        Me.dgtAno.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.Automatic
        '
        'dgtTurma
        '
        Me.dgtTurma.DefaultCellStyle = DataGridViewCellStyle59
        Me.dgtTurma.HeaderText = "Turma"
        Me.dgtTurma.Name = "dgtTurma"
        '
        'dgtEscola
        '
        Me.dgtEscola.DefaultCellStyle = DataGridViewCellStyle60
        Me.dgtEscola.DisplayStyleForCurrentCellOnly = True
        Me.dgtEscola.HeaderText = "Escola"
        Me.dgtEscola.Name = "dgtEscola"
        Me.dgtEscola.SortMode = Gizmox.WebGUI.Forms.DataGridViewColumnSortMode.Automatic
        Me.dgtEscola.Width = 200
        '
        'dgtAlunos
        '
        Me.dgtAlunos.DefaultCellStyle = DataGridViewCellStyle61
        Me.dgtAlunos.HeaderText = "Alunos"
        Me.dgtAlunos.Name = "dgtAlunos"
        Me.dgtAlunos.ReadOnly = True
        '
        'dgtDT
        '
        Me.dgtDT.DefaultCellStyle = DataGridViewCellStyle62
        Me.dgtDT.DisplayStyleForCurrentCellOnly = True
        Me.dgtDT.HeaderText = "DT/Coordenador"
        Me.dgtDT.Name = "dgtDT"
        Me.dgtDT.Width = 200
        '
        'dgtEditar
        '
        DataGridViewCellStyle63.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle63.NullValue = Nothing
        Me.dgtEditar.DefaultCellStyle = DataGridViewCellStyle63
        Me.dgtEditar.HeaderText = " "
        Me.dgtEditar.Name = "dgtEditar"
        Me.dgtEditar.ToolTipText = "Editar alunos"
        Me.dgtEditar.Width = 20
        '
        'dgtApagar
        '
        DataGridViewCellStyle64.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle64.NullValue = Nothing
        Me.dgtApagar.DefaultCellStyle = DataGridViewCellStyle64
        Me.dgtApagar.HeaderText = " "
        Me.dgtApagar.Name = "dgtApagar"
        Me.dgtApagar.ToolTipText = "Remover"
        Me.dgtApagar.Width = 20
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle65
        Me.dgtScroll.HeaderText = " "
        Me.dgtScroll.Name = "dgtScroll"
        Me.dgtScroll.ReadOnly = True
        Me.dgtScroll.Width = 20
        '
        'btnAdicionar
        '
        Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionar.Location = New System.Drawing.Point(0, 0)
        Me.btnAdicionar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(100, 23)
        Me.btnAdicionar.TabIndex = 1
        Me.btnAdicionar.Text = "Adicionar"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(889, 327)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'btnEscolas
        '
        Me.btnEscolas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnEscolas.CustomTemplate = "btFuncionalidade"
        Me.btnEscolas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEscolas.Location = New System.Drawing.Point(889, 10)
        Me.btnEscolas.Name = "btnEscolas"
        Me.btnEscolas.Size = New System.Drawing.Size(100, 23)
        Me.btnEscolas.TabIndex = 1
        Me.btnEscolas.Text = "Escolas"
        '
        'btSinc
        '
        Me.btSinc.CustomTemplate = "btFuncionalidade"
        Me.btSinc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSinc.Location = New System.Drawing.Point(105, 0)
        Me.btSinc.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.btSinc.Name = "btSinc"
        Me.btSinc.Size = New System.Drawing.Size(100, 23)
        Me.btSinc.TabIndex = 1
        Me.btSinc.Text = "Sincronizar"
        Me.ToolTip1.SetToolTip(Me.btSinc, "Sincronizar dados das turmas e dos docentes (turmas, disciplinas, direção de tur" &
        "ma, …)")
        '
        'btImpExcel
        '
        Me.btImpExcel.CustomTemplate = "btFuncionalidade"
        Me.btImpExcel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btImpExcel.Location = New System.Drawing.Point(210, 0)
        Me.btImpExcel.Name = "btImpExcel"
        Me.btImpExcel.Size = New System.Drawing.Size(100, 23)
        Me.btImpExcel.TabIndex = 1
        Me.btImpExcel.Text = "Importar"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnAdicionar)
        Me.FlowLayoutPanel1.Controls.Add(Me.btSinc)
        Me.FlowLayoutPanel1.Controls.Add(Me.btImpExcel)
        Me.FlowLayoutPanel1.Controls.Add(Me.btOpenPicker)
        Me.FlowLayoutPanel1.Controls.Add(Me.ckbDatas)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(10, 10)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(865, 23)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'btOpenPicker
        '
        Me.btOpenPicker.CustomTemplate = "btCalender"
        Me.btOpenPicker.Location = New System.Drawing.Point(315, 0)
        Me.btOpenPicker.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.btOpenPicker.Name = "btOpenPicker"
        Me.btOpenPicker.Size = New System.Drawing.Size(23, 23)
        Me.btOpenPicker.TabIndex = 0
        Me.btOpenPicker.Text = "Button2"
        Me.ToolTip1.SetToolTip(Me.btOpenPicker, "Calendário escolar")
        '
        'ckbDatas
        '
        Me.ckbDatas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbDatas.Location = New System.Drawing.Point(348, 0)
        Me.ckbDatas.Margin = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ckbDatas.Name = "ckbDatas"
        Me.ckbDatas.Size = New System.Drawing.Size(474, 23)
        Me.ckbDatas.TabIndex = 0
        Me.ckbDatas.Text = "Atualizar/Criar datas do calendário escolar ao sincronizar? (pelas do Inovar Alun" &
    "os)"
        '
        'MenuUniversoEscolar
        '
        Me.Controls.Add(Me.btnEscolas)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Size = New System.Drawing.Size(1000, 359)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAlunos As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAno As Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtEscola As Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtAlert As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnEscolas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btSinc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btImpExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents dgtDT As Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btOpenPicker As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ckbDatas As Gizmox.WebGUI.Forms.CheckBox
End Class
