<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JLogViewer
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
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.flowFiltros = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flowFiltros
        '
        Me.flowFiltros.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowFiltros.Location = New System.Drawing.Point(0, 0)
        Me.flowFiltros.Name = "flowFiltros"
        Me.flowFiltros.Size = New System.Drawing.Size(772, 50)
        Me.flowFiltros.TabIndex = 0
        '
        'DG
        '
        Me.DG.ColumnHeadersVisible = False
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDescricao})
        Me.DG.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DG.Location = New System.Drawing.Point(0, 22)
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.Size = New System.Drawing.Size(772, 235)
        Me.DG.TabIndex = 1
        '
        'dgtDescricao
        '
        Me.dgtDescricao.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle13
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = True
        '
        'JLogViewer
        '
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.flowFiltros)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedSingle
        Me.Size = New System.Drawing.Size(772, 257)
        Me.Text = "Registo de alterações"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents flowFiltros As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
