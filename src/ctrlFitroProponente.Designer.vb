<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlFitroProponente
    Inherits Gizmox.WebGUI.Forms.UserControl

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
        Me.lblTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Flow = New Gizmox.WebGUI.Forms.FlowLayoutPanel
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.lblTitulo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.lblTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblTitulo.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.Black
        Me.lblTitulo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.lblTitulo.Size = New System.Drawing.Size(234, 33)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "xxxx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "xxxx"
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Flow
        '
        Me.Flow.AutoScroll = True
        Me.Flow.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Flow.DockPadding.Left = 5
        Me.Flow.Location = New System.Drawing.Point(0, 33)
        Me.Flow.Name = "Flow"
        Me.Flow.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.Flow.Size = New System.Drawing.Size(234, 65)
        Me.Flow.TabIndex = 1
        '
        'ctrlFitroProponente
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Silver)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.Flow)
        Me.Controls.Add(Me.lblTitulo)
        Me.Size = New System.Drawing.Size(234, 150)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Flow As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

End Class
