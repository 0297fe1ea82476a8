<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JGerirEscolas
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Forms Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Forms Designer
    'It can be modified using the Web Forms Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGVEscolas = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtivo = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DGCSigla = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DGCNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCoordenador = New Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn()
        Me.dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.ckbMostrarAtivos = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DGVEscolas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVEscolas
        '
        Me.DGVEscolas.AllowUserToAddRows = False
        Me.DGVEscolas.AllowUserToDeleteRows = False
        Me.DGVEscolas.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtivo, Me.DGCSigla, Me.DGCNome, Me.dgtCoordenador, Me.dgtApagar, Me.DataGridViewTextBoxColumn1})
        Me.DGVEscolas.Location = New System.Drawing.Point(10, 43)
        Me.DGVEscolas.Name = "DGVEscolas"
        Me.DGVEscolas.RowHeadersVisible = False
        Me.DGVEscolas.Size = New System.Drawing.Size(841, 267)
        Me.DGVEscolas.TabIndex = 0
        Me.DGVEscolas.UseInternalPaging = False
        '
        'dgtAtivo
        '
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.[MiddleCenter]
        DataGridViewCellStyle1.NullValue = False
        Me.dgtAtivo.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtAtivo.HeaderText = "Ativo"
        Me.dgtAtivo.Name = "dgtAtivo"
        Me.dgtAtivo.Width = 50
        '
        'DGCSigla
        '
        Me.DGCSigla.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGCSigla.HeaderText = "Sigla"
        Me.DGCSigla.Name = "DGCSigla"
        '
        'DGCNome
        '
        Me.DGCNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCNome.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGCNome.HeaderText = "Nome"
        Me.DGCNome.Name = "DGCNome"
        '
        'dgtCoordenador
        '
        Me.dgtCoordenador.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtCoordenador.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtCoordenador.DisplayStyleForCurrentCellOnly = True
        Me.dgtCoordenador.HeaderText = "Coordenador estabelecimento"
        Me.dgtCoordenador.Name = "dgtCoordenador"
        '
        'dgtApagar
        '
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.[MiddleCenter]
        DataGridViewCellStyle5.NullValue = Nothing
        Me.dgtApagar.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtApagar.HeaderText = " "
        Me.dgtApagar.Name = "dgtApagar"
        Me.dgtApagar.Width = 25
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 20
        '
        'btnGuardar
        '
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(751, 320)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'btnAdicionar
        '
        Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionar.Location = New System.Drawing.Point(10, 10)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(100, 23)
        Me.btnAdicionar.TabIndex = 1
        Me.btnAdicionar.Text = "Adicionar"
        '
        'ckbMostrarAtivos
        '
        Me.ckbMostrarAtivos.Checked = True
        Me.ckbMostrarAtivos.CheckState = Gizmox.WebGUI.Forms.CheckState.Checked
        Me.ckbMostrarAtivos.Location = New System.Drawing.Point(121, 13)
        Me.ckbMostrarAtivos.Name = "ckbMostrarAtivos"
        Me.ckbMostrarAtivos.Size = New System.Drawing.Size(194, 19)
        Me.ckbMostrarAtivos.TabIndex = 2
        Me.ckbMostrarAtivos.Text = "Mostrar apenas escolas ativas"
        '
        'JGerirEscolas
        '
        Me.Controls.Add(Me.ckbMostrarAtivos)
        Me.Controls.Add(Me.btnAdicionar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.DGVEscolas)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(860, 352)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = " Gerir escolas"
        CType(Me.DGVEscolas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVEscolas As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DGCSigla As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtCoordenador As Gizmox.WebGUI.Forms.DataGridViewComboBoxColumn
    Friend WithEvents dgtAtivo As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ckbMostrarAtivos As Gizmox.WebGUI.Forms.CheckBox
End Class
