Imports System.ComponentModel
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarMais.Core.Shared

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyOwnMessageBoxBig
    Inherits FormBase

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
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
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New Gizmox.WebGUI.Forms.Button()
        Me.txtMsg = New Gizmox.WebGUI.Forms.TextBox()
        Me.btPrint = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.btnOK.BackColor = System.Drawing.Color.White
        Me.btnOK.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(275, 434)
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
        Me.txtMsg.Location = New System.Drawing.Point(12, 12)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(566, 414)
        Me.txtMsg.TabIndex = 7
        '
        'btPrint
        '
        Me.btPrint.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.btPrint.BackColor = System.Drawing.Color.White
        Me.btPrint.CustomTemplate = "btPrint"
        Me.btPrint.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btPrint.ForeColor = System.Drawing.Color.Black
        Me.btPrint.Location = New System.Drawing.Point(555, 435)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(24, 24)
        Me.btPrint.TabIndex = 0
        Me.btPrint.Text = "OK"
        '
        'MyOwnMessageBoxBig
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(59, Byte), Integer)))
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0)
        Me.Controls.Add(Me.btPrint)
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.btnOK)
        Me.CustomTemplate = "already_styled"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New System.Drawing.Size(588, 468)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "AVISO"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btnOK As Gizmox.WebGUI.Forms.Button
    Private WithEvents txtMsg As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents btPrint As Button
End Class
