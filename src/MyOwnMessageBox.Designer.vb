<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MyOwnMessageBox
    Inherits InovarMais.Core.Web.FormBase
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblTitulo = New Gizmox.WebGUI.Forms.Label()
        Me.btnOK = New Gizmox.WebGUI.Forms.Button()
        Me.txtMsg = New Gizmox.WebGUI.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.lblTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.Color.White
        Me.lblTitulo.Location = New System.Drawing.Point(0, 0)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(15, 0, 0, 0)
        Me.lblTitulo.Size = New System.Drawing.Size(320, 23)
        Me.lblTitulo.TabIndex = 5
        Me.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOK
        '
        Me.btnOK.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(141, 170)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(40, 25)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'txtMsg
        '
        Me.txtMsg.AllowDrag = False
        Me.txtMsg.BackColor = System.Drawing.Color.White
        Me.txtMsg.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.txtMsg.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0)
        Me.txtMsg.Cursor = Gizmox.WebGUI.Forms.Cursors.Arrow
        Me.txtMsg.Font = New System.Drawing.Font("Trebuchet MS", 9.0!)
        Me.txtMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.txtMsg.Location = New System.Drawing.Point(14, 43)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(294, 122)
        Me.txtMsg.TabIndex = 7
        '
        'MyOwnMessageBox
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(59, Byte), Integer)))
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.btnOK)
        Me.CustomTemplate = "already_styled"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New System.Drawing.Size(320, 205)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnOK As Gizmox.WebGUI.Forms.Button
    Private WithEvents lblTitulo As Gizmox.WebGUI.Forms.Label
    Private WithEvents txtMsg As Gizmox.WebGUI.Forms.TextBox
End Class
