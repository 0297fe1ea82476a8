<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuUtilizadores
    Inherits InovarMais.Core.Web.UserControlBase

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Control Designer
    ' It can be modified using the Control Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.txtFiltro = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtCkb = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtUtilizador = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEdit = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtPropor = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtConsultar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtAprovar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtGestor = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.ckbMostraTodos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btPesquisar = New Gizmox.WebGUI.Forms.Button()
        Me.btImp = New Gizmox.WebGUI.Forms.Button()
        Me.ckbAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFiltro
        '
        Me.txtFiltro.AllowDrag = False
        Me.txtFiltro.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.LightSteelBlue)
        Me.txtFiltro.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.txtFiltro.CustomStyle = "Watermark"
        Me.txtFiltro.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtFiltro.ForeColor = System.Drawing.Color.DimGray
        Me.txtFiltro.Location = New System.Drawing.Point(10, 12)
        Me.txtFiltro.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtFiltro.Message = "Pesquisa"
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(318, 20)
        Me.txtFiltro.TabIndex = 0
        '
        'DG
        '
        Me.DG.AllowDrag = False
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle6.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DG.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or (Gizmox.WebGUI.Forms.AnchorStyles.Left Or Gizmox.WebGUI.Forms.AnchorStyles.Right)), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.DG.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.DG.CellBorderStyle = Gizmox.WebGUI.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.ColumnHeadersHeight = 26
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtCkb, Me.dgtUtilizador, Me.dgtEdit, Me.dgtPropor, Me.dgtConsultar, Me.dgtAprovar, Me.dgtGestor, Me.dgtApagar, Me.dgtScroll})
        Me.DG.Location = New System.Drawing.Point(10, 40)
        Me.DG.Name = "DG"
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Gray
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(177, Byte), Integer), CType(CType(228, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DG.RowHeadersVisible = False
        Me.DG.RowHeadersWidth = 50
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.DimGray
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.DimGray
        Me.DG.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DG.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.Size = New System.Drawing.Size(814, 494)
        Me.DG.TabIndex = 0
        '
        'dgtCkb
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = False
        Me.dgtCkb.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtCkb.HeaderText = " "
        Me.dgtCkb.Name = "dgtCkb"
        Me.dgtCkb.Width = 20
        '
        'dgtUtilizador
        '
        Me.dgtUtilizador.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle5.Padding = New Gizmox.WebGUI.Forms.Padding(3, 0, 3, 0)
        Me.dgtUtilizador.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtUtilizador.DefaultHeaderCellType = GetType(Gizmox.WebGUI.Forms.DataGridViewColumnHeaderCell)
        Me.dgtUtilizador.HeaderText = "Utilizador"
        Me.dgtUtilizador.Name = "dgtUtilizador"
        Me.dgtUtilizador.ReadOnly = True
        Me.dgtUtilizador.Resizable = Gizmox.WebGUI.Forms.DataGridViewTriState.[False]
        Me.dgtUtilizador.Width = 400
        '
        'dgtEdit
        '
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = Nothing
        Me.dgtEdit.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtEdit.HeaderText = " "
        Me.dgtEdit.Name = "dgtEdit"
        Me.dgtEdit.Width = 25
        '
        'dgtPropor
        '
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = False
        Me.dgtPropor.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtPropor.HeaderText = "Propor"
        Me.dgtPropor.Name = "dgtPropor"
        '
        'dgtConsultar
        '
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.NullValue = False
        Me.dgtConsultar.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtConsultar.HeaderText = "Consultar"
        Me.dgtConsultar.Name = "dgtConsultar"
        '
        'dgtAprovar
        '
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.NullValue = False
        Me.dgtAprovar.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtAprovar.HeaderText = "Aprovar"
        Me.dgtAprovar.Name = "dgtAprovar"
        '
        'dgtGestor
        '
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = False
        Me.dgtGestor.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtGestor.HeaderText = "Gerir"
        Me.dgtGestor.Name = "dgtGestor"
        '
        'dgtApagar
        '
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = Nothing
        Me.dgtApagar.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtApagar.HeaderText = " "
        Me.dgtApagar.Name = "dgtApagar"
        Me.dgtApagar.Width = 25
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtScroll.HeaderText = " "
        Me.dgtScroll.Name = "dgtScroll"
        Me.dgtScroll.Width = 20
        '
        'btAdicionar
        '
        Me.btAdicionar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdicionar.Location = New System.Drawing.Point(731, 11)
        Me.btAdicionar.Name = "btAdicionar"
        Me.btAdicionar.Size = New System.Drawing.Size(93, 20)
        Me.btAdicionar.TabIndex = 8
        Me.btAdicionar.Text = "Adicionar"
        '
        'ckbMostraTodos
        '
        Me.ckbMostraTodos.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.ckbMostraTodos.Location = New System.Drawing.Point(371, 12)
        Me.ckbMostraTodos.Name = "ckbMostraTodos"
        Me.ckbMostraTodos.Size = New System.Drawing.Size(186, 20)
        Me.ckbMostraTodos.TabIndex = 10
        Me.ckbMostraTodos.Text = "Mostrar todos os utilizadores"
        '
        'btPesquisar
        '
        Me.btPesquisar.CustomTemplate = "btSearch"
        Me.btPesquisar.Location = New System.Drawing.Point(334, 10)
        Me.btPesquisar.Name = "btPesquisar"
        Me.btPesquisar.Size = New System.Drawing.Size(26, 23)
        Me.btPesquisar.TabIndex = 9
        Me.btPesquisar.Text = "A"
        '
        'btImp
        '
        Me.btImp.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btImp.CustomTemplate = "btFuncionalidade"
        Me.btImp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btImp.Location = New System.Drawing.Point(633, 11)
        Me.btImp.Name = "btImp"
        Me.btImp.Size = New System.Drawing.Size(93, 20)
        Me.btImp.TabIndex = 8
        Me.btImp.Text = "Importar"
        '
        'ckbAll
        '
        Me.ckbAll.AutoSize = True
        Me.ckbAll.Location = New System.Drawing.Point(13, 40)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(15, 14)
        Me.ckbAll.TabIndex = 11
        '
        'MenuUtilizadores
        '
        Me.Controls.Add(Me.ckbAll)
        Me.Controls.Add(Me.btImp)
        Me.Controls.Add(Me.btPesquisar)
        Me.Controls.Add(Me.ckbMostraTodos)
        Me.Controls.Add(Me.txtFiltro)
        Me.Controls.Add(Me.btAdicionar)
        Me.Controls.Add(Me.DG)
        Me.Size = New System.Drawing.Size(834, 544)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents dgtUtilizador As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents txtFiltro As Gizmox.WebGUI.Forms.WatermarkTextBox
    Private WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Private WithEvents btAdicionar As Gizmox.WebGUI.Forms.Button
    Private WithEvents dgtPropor As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtConsultar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtAprovar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtGestor As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Private WithEvents ckbMostraTodos As Gizmox.WebGUI.Forms.CheckBox
    Private WithEvents btPesquisar As Gizmox.WebGUI.Forms.Button
    Private WithEvents dgtApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents dgtEdit As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Private WithEvents btImp As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtCkb As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ckbAll As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
