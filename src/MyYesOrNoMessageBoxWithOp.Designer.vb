<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyYesOrNoMessageBoxWithOp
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
        Me.BtNao = New Gizmox.WebGUI.Forms.Button()
        Me.BtSim = New Gizmox.WebGUI.Forms.Button()
        Me.txtMsg = New Gizmox.WebGUI.Forms.TextBox()
        Me.lblFechar = New Gizmox.WebGUI.Forms.Label()
        Me.ckOp = New Gizmox.WebGUI.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'BtNao
        '
        Me.BtNao.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtNao.BackColor = System.Drawing.Color.White
        Me.BtNao.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtNao.ForeColor = System.Drawing.Color.Black
        Me.BtNao.Location = New System.Drawing.Point(171, 152)
        Me.BtNao.Name = "BtNao"
        Me.BtNao.Size = New System.Drawing.Size(40, 25)
        Me.BtNao.TabIndex = 0
        Me.BtNao.Text = "Não"
        '
        'BtSim
        '
        Me.BtSim.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.BtSim.BackColor = System.Drawing.Color.White
        Me.BtSim.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BtSim.ForeColor = System.Drawing.Color.Black
        Me.BtSim.Location = New System.Drawing.Point(119, 152)
        Me.BtSim.Name = "BtSim"
        Me.BtSim.Size = New System.Drawing.Size(40, 25)
        Me.BtSim.TabIndex = 0
        Me.BtSim.Text = "Sim"
        '
        'txtMsg
        '
        Me.txtMsg.AllowDrag = False
        Me.txtMsg.BackColor = System.Drawing.Color.White
        Me.txtMsg.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.txtMsg.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(CType(0, Short))
        Me.txtMsg.Cursor = Gizmox.WebGUI.Forms.Cursors.Arrow
        Me.txtMsg.Font = New System.Drawing.Font("Trebuchet MS", 9.0!)
        Me.txtMsg.ForeColor = System.Drawing.Color.Blue
        Me.txtMsg.Location = New System.Drawing.Point(14, 27)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.ReadOnly = True
        Me.txtMsg.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txtMsg.Size = New System.Drawing.Size(294, 99)
        Me.txtMsg.TabIndex = 7
        '
        'lblFechar
        '
        Me.lblFechar.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblFechar.Font = New System.Drawing.Font("Trebuchet MS", 6.75!)
        Me.lblFechar.ForeColor = System.Drawing.Color.Black
        Me.lblFechar.Location = New System.Drawing.Point(242, 4)
        Me.lblFechar.Name = "lblFechar"
        Me.lblFechar.Size = New System.Drawing.Size(66, 16)
        Me.lblFechar.TabIndex = 8
        Me.lblFechar.Text = "Fechar Janela"
        Me.lblFechar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckOp
        '
        Me.ckOp.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckOp.Location = New System.Drawing.Point(14, 129)
        Me.ckOp.Name = "ckOp"
        Me.ckOp.Size = New System.Drawing.Size(294, 20)
        Me.ckOp.TabIndex = 9
        Me.ckOp.Text = "CheckBox1"
        '
        'MyYesOrNoMessageBoxWithOp
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(59, Byte), Integer)))
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(CType(2, Short))
        Me.Controls.Add(Me.ckOp)
        Me.Controls.Add(Me.lblFechar)
        Me.Controls.Add(Me.txtMsg)
        Me.Controls.Add(Me.BtSim)
        Me.Controls.Add(Me.BtNao)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Size = New System.Drawing.Size(320, 186)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents BtNao As Gizmox.WebGUI.Forms.Button
    Private WithEvents BtSim As Gizmox.WebGUI.Forms.Button
    Private WithEvents txtMsg As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents lblFechar As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ckOp As Gizmox.WebGUI.Forms.CheckBox
End Class
