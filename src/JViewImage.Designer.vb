<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JViewImage
    Inherits Gizmox.WebGUI.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.picBox = New Gizmox.WebGUI.Forms.PictureBox()
        Me.btnAnexos = New Gizmox.WebGUI.Forms.Button()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picBox
        '
        Me.picBox.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.picBox.Location = New System.Drawing.Point(0, 0)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(400, 250)
        Me.picBox.TabIndex = 0
        Me.picBox.TabStop = False
        '
        'btnAnexos
        '
        Me.btnAnexos.CustomTemplate = "btFuncionalidade"
        Me.btnAnexos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnexos.Location = New System.Drawing.Point(276, 256)
        Me.btnAnexos.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 6, 0)
        Me.btnAnexos.Name = "btnAnexos"
        Me.btnAnexos.Size = New System.Drawing.Size(114, 23)
        Me.btnAnexos.TabIndex = 1
        Me.btnAnexos.Text = "Remover imagem"
        '
        'JViewImage
        '
        Me.Controls.Add(Me.btnAnexos)
        Me.Controls.Add(Me.picBox)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(400, 287)
        Me.Text = "Imagem"
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picBox As Gizmox.WebGUI.Forms.PictureBox
    Friend WithEvents btnAnexos As Gizmox.WebGUI.Forms.Button
End Class
