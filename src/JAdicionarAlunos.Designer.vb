<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAdicionarAlunos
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
        Me.DGVCorpoEducativo = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DGCProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DGCNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DGCApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnNovoAluno = New Gizmox.WebGUI.Forms.Button()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGVCorpoEducativo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVCorpoEducativo
        '
        Me.DGVCorpoEducativo.AllowUserToAddRows = False
        Me.DGVCorpoEducativo.AllowUserToDeleteRows = False
        Me.DGVCorpoEducativo.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DGCProcesso, Me.DGCNome, Me.DGCApagar, Me.DataGridViewTextBoxColumn3})
        Me.DGVCorpoEducativo.Location = New System.Drawing.Point(10, 43)
        Me.DGVCorpoEducativo.Name = "DGVCorpoEducativo"
        Me.DGVCorpoEducativo.RowHeadersVisible = False
        Me.DGVCorpoEducativo.Size = New System.Drawing.Size(377, 452)
        Me.DGVCorpoEducativo.TabIndex = 0
        Me.DGVCorpoEducativo.UseInternalPaging = False
        '
        'DGCProcesso
        '
        Me.DGCProcesso.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGCProcesso.HeaderText = "Processo"
        Me.DGCProcesso.Name = "DGCProcesso"
        '
        'DGCNome
        '
        Me.DGCNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCNome.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGCNome.HeaderText = "Nome"
        Me.DGCNome.Name = "DGCNome"
        '
        'DGCApagar
        '
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DGCApagar.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGCApagar.HeaderText = " "
        Me.DGCApagar.Name = "DGCApagar"
        Me.DGCApagar.Width = 20
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn3.HeaderText = " "
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 20
        '
        'btnNovoAluno
        '
        Me.btnNovoAluno.CustomTemplate = "btFuncionalidade"
        Me.btnNovoAluno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNovoAluno.Location = New System.Drawing.Point(10, 10)
        Me.btnNovoAluno.Name = "btnNovoAluno"
        Me.btnNovoAluno.Size = New System.Drawing.Size(100, 23)
        Me.btnNovoAluno.TabIndex = 1
        Me.btnNovoAluno.Text = "Adicionar"
        '
        'btnGuardar
        '
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(287, 505)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'JAdicionarAlunos
        '
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnNovoAluno)
        Me.Controls.Add(Me.DGVCorpoEducativo)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(397, 537)
        Me.Text = "Inserir/Editar alunos"
        CType(Me.DGVCorpoEducativo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DGVCorpoEducativo As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents btnNovoAluno As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGCProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGCApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
End Class
