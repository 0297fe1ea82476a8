<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataCtrl
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblData = New Gizmox.WebGUI.Forms.Label
        Me.btRemover = New Gizmox.WebGUI.Forms.Button
        Me.SuspendLayout()
        '
        'lblData
        '
        Me.lblData.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData.Location = New System.Drawing.Point(0, 0)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(168, 25)
        Me.lblData.TabIndex = 0
        Me.lblData.Text = "__-__-____ das __:__ às __:__"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btRemover
        '
        Me.btRemover.CustomTemplate = "btApagar"
        Me.btRemover.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.btRemover.Location = New System.Drawing.Point(168, 0)
        Me.btRemover.Name = "btRemover"
        Me.btRemover.Size = New System.Drawing.Size(25, 25)
        Me.btRemover.TabIndex = 1
        Me.btRemover.Text = "Button1"
        '
        'DataCtrl
        '
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.btRemover)
        Me.Size = New System.Drawing.Size(193, 25)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblData As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btRemover As Gizmox.WebGUI.Forms.Button

End Class
