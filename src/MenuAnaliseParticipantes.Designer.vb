<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MenuAnaliseParticipantes
    Inherits Gizmox.WebGUI.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the WebGUI Form Designer
    ' It can be modified using the Form Editor.  Do not modify it using the
    ' code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Flow = New Gizmox.WebGUI.Forms.Panel()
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
        Me.Controls.Add(Me.Flow)
        '
        'MenuAnaliseParticipantes
        '
        Me.CustomTemplate = "pnlBackGround"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Flow As Gizmox.WebGUI.Forms.Panel

End Class
