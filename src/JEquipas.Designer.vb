<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEquipas
    Inherits InovarMais.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtivo = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DGUser = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtUser = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtUsar = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.btAdd = New Gizmox.WebGUI.Forms.Button()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.txtPesquisa = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.Button1 = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowDrag = False
        Me.DG.AllowDragTargetsPropagation = False
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtivo, Me.dgtNome, Me.dgtApagar})
        Me.DG.Location = New System.Drawing.Point(9, 34)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(357, 325)
        Me.DG.TabIndex = 0
        Me.DG.UseInternalPaging = False
        '
        'dgtAtivo
        '
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = False
        Me.dgtAtivo.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtAtivo.HeaderText = "A"
        Me.dgtAtivo.Name = "dgtAtivo"
        Me.dgtAtivo.ToolTipText = "Ativa"
        Me.dgtAtivo.Width = 30
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtNome.HeaderText = "Equipa"
        Me.dgtNome.Name = "dgtNome"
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
        'DGUser
        '
        Me.DGUser.AllowDrag = False
        Me.DGUser.AllowDragTargetsPropagation = False
        Me.DGUser.AllowUserToAddRows = False
        Me.DGUser.AllowUserToDeleteRows = False
        Me.DGUser.AllowUserToResizeColumns = False
        Me.DGUser.AllowUserToResizeRows = False
        Me.DGUser.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtUser, Me.dgtUsar})
        Me.DGUser.Location = New System.Drawing.Point(371, 34)
        Me.DGUser.Name = "DGUser"
        Me.DGUser.Size = New System.Drawing.Size(320, 325)
        Me.DGUser.TabIndex = 0
        Me.DGUser.UseInternalPaging = False
        '
        'dgtUser
        '
        Me.dgtUser.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtUser.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtUser.HeaderText = "Utilizadores"
        Me.dgtUser.Name = "dgtUser"
        '
        'dgtUsar
        '
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = False
        Me.dgtUsar.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtUsar.HeaderText = " "
        Me.dgtUsar.Name = "dgtUsar"
        Me.dgtUsar.Width = 25
        '
        'btAdd
        '
        Me.btAdd.CustomTemplate = "btFuncionalidade"
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdd.Location = New System.Drawing.Point(9, 6)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(100, 23)
        Me.btAdd.TabIndex = 1
        Me.btAdd.Text = "Criar equipa"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(591, 364)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'txtPesquisa
        '
        Me.txtPesquisa.CustomStyle = "Watermark"
        Me.txtPesquisa.Location = New System.Drawing.Point(371, 8)
        Me.txtPesquisa.Message = "Pesquisar..."
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(320, 20)
        Me.txtPesquisa.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.CustomTemplate = "btFuncionalidade"
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(115, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Recuperar do ano anterior"
        '
        'JEquipas
        '
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtPesquisa)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.DGUser)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(700, 396)
        Me.Text = "Equipas"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtAtivo As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGUser As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtUser As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtUsar As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btAdd As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtPesquisa As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents Button1 As Gizmox.WebGUI.Forms.Button
End Class
