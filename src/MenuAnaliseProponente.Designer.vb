<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuAnaliseProponente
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Flow = New Gizmox.WebGUI.Forms.Panel
        Me.SuspendLayout()
        '
        'Flow
        '
        Me.Flow.AutoScroll = True
        Me.Flow.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Flow.Location = New System.Drawing.Point(0, 0)
        Me.Flow.Name = "Flow"
        Me.Flow.Size = New System.Drawing.Size(1000, 600)
        Me.Flow.TabIndex = 0
        '
        'MenuAnaliseProponente
        '
        Me.Controls.Add(Me.Flow)
        Me.CustomTemplate = "pnlBackGround"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Flow As Gizmox.WebGUI.Forms.Panel

End Class
