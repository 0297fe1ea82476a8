<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAlterarPerfis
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGVCorpoEducativo = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DGCCheck = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DGCNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DGVCorpoEducativo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVCorpoEducativo
        '
        Me.DGVCorpoEducativo.AllowUserToAddRows = False
        Me.DGVCorpoEducativo.AllowUserToDeleteRows = False
        Me.DGVCorpoEducativo.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DGCCheck, Me.DGCNome, Me.DataGridViewTextBoxColumn3})
        Me.DGVCorpoEducativo.Location = New System.Drawing.Point(10, 10)
        Me.DGVCorpoEducativo.Name = "DGVCorpoEducativo"
        Me.DGVCorpoEducativo.RowHeadersVisible = False
        Me.DGVCorpoEducativo.Size = New System.Drawing.Size(479, 267)
        Me.DGVCorpoEducativo.TabIndex = 0
        '
        'DGCCheck
        '
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.NullValue = False
        Me.DGCCheck.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGCCheck.HeaderText = "Remover Perfis"
        Me.DGCCheck.Name = "DGCCheck"
        '
        'DGCNome
        '
        Me.DGCNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCNome.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGCNome.HeaderText = "Nome"
        Me.DGCNome.Name = "DGCNome"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn3.HeaderText = " "
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 20
        '
        'btnGuardar
        '
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(389, 287)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'JAlterarPerfis
        '
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.DGVCorpoEducativo)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(499, 320)
        Me.Text = "Editar Perfis"
        CType(Me.DGVCorpoEducativo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVCorpoEducativo As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DGCNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGCCheck As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
End Class
