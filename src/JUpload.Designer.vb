Imports Gizmox.WebGUI.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JUpload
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
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGVFicheiros = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DGCDowload = New Gizmox.WebGUI.Forms.DataGridViewLinkColumn()
        Me.DGCDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        CType(Me.DGVFicheiros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVFicheiros
        '
        Me.DGVFicheiros.AllowUserToAddRows = False
        Me.DGVFicheiros.AllowUserToDeleteRows = False
        Me.DGVFicheiros.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DGCDowload, Me.DGCDescricao, Me.dgtApagar, Me.DataGridViewTextBoxColumn1})
        Me.DGVFicheiros.Location = New System.Drawing.Point(8, 31)
        Me.DGVFicheiros.Name = "DGVFicheiros"
        Me.DGVFicheiros.RowHeadersVisible = False
        Me.DGVFicheiros.Size = New System.Drawing.Size(399, 244)
        Me.DGVFicheiros.TabIndex = 0
        '
        'DGCDowload
        '
        Me.DGCDowload.ActiveLinkColor = System.Drawing.Color.Empty
        Me.DGCDowload.ClientMode = False
        Me.DGCDowload.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGCDowload.HeaderText = "Ficheiro"
        Me.DGCDowload.LinkColor = System.Drawing.Color.Empty
        Me.DGCDowload.Name = "DGCDowload"
        Me.DGCDowload.TrackVisitedState = False
        Me.DGCDowload.Url = ""
        Me.DGCDowload.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'DGCDescricao
        '
        Me.DGCDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCDescricao.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGCDescricao.HeaderText = "Descrição"
        Me.DGCDescricao.Name = "DGCDescricao"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 20
        '
        'btnGuardar
        '
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Location = New System.Drawing.Point(315, 281)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(92, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'btnAdicionar
        '
        Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionar.Location = New System.Drawing.Point(9, 2)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(92, 23)
        Me.btnAdicionar.TabIndex = 1
        Me.btnAdicionar.Text = "Adicionar"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.MaxFileSize = 2000
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Theme = ""
        '
        'dgtApagar
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = Nothing
        Me.dgtApagar.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtApagar.HeaderText = " "
        Me.dgtApagar.Name = "dgtApagar"
        Me.dgtApagar.Width = 20
        '
        'JUpload
        '
        Me.Controls.Add(Me.btnAdicionar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.DGVFicheiros)
        Me.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(416, 311)
        Me.Text = "Anexos"
        CType(Me.DGVFicheiros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVFicheiros As DataGridView
  Friend WithEvents DGCDescricao As DataGridViewTextBoxColumn
  Friend WithEvents btnGuardar As Button
  Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
  Friend WithEvents btnAdicionar As Button
  Friend WithEvents OpenFileDialog1 As OpenFileDialog
  Friend WithEvents DGCDowload As DataGridViewLinkColumn
  Friend WithEvents dgtApagar As DataGridViewImageColumn
End Class
