<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JHistorico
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
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtLog = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.txtMotivo = New Gizmox.WebGUI.Forms.TextBox()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtLog})
        Me.DG.Location = New System.Drawing.Point(9, 9)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(647, 382)
        Me.DG.TabIndex = 0
        '
        'dgtLog
        '
        Me.dgtLog.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtLog.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtLog.HeaderText = "Registo de alterações"
        Me.dgtLog.Name = "dgtLog"
        Me.dgtLog.ReadOnly = True
        '
        'txtMotivo
        '
        Me.txtMotivo.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtMotivo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Brown)
        Me.txtMotivo.Enabled = False
        Me.txtMotivo.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtMotivo.Location = New System.Drawing.Point(12, 267)
        Me.txtMotivo.Multiline = True
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMotivo.Size = New System.Drawing.Size(641, 121)
        Me.txtMotivo.TabIndex = 1
        '
        'JHistorico
        '
        Me.Controls.Add(Me.txtMotivo)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(665, 400)
        Me.Text = "Histórico"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtLog As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtMotivo As Gizmox.WebGUI.Forms.TextBox
End Class
