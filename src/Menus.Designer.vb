<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Menus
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
        Me.flowTop = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.flowBottom = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.SuspendLayout()
        '
        'flowTop
        '
        Me.flowTop.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowTop.Location = New System.Drawing.Point(0, 0)
        Me.flowTop.Name = "flowTop"
        Me.flowTop.Size = New System.Drawing.Size(1000, 22)
        Me.flowTop.TabIndex = 0
        '
        'flowBottom
        '
        Me.flowBottom.BackColor = System.Drawing.Color.Transparent
        Me.flowBottom.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowBottom.Location = New System.Drawing.Point(0, 30)
        Me.flowBottom.Name = "flowBottom"
        Me.flowBottom.Size = New System.Drawing.Size(1000, 30)
        Me.flowBottom.TabIndex = 0
        '
        'Menus
        '
        Me.Controls.Add(Me.flowBottom)
        Me.Controls.Add(Me.flowTop)
        Me.Size = New System.Drawing.Size(1000, 44)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flowTop As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents flowBottom As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
