<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class JEscolheUmaDeDuasOpcoes
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblmsg = New Gizmox.WebGUI.Forms.Label()
        Me.lblopcaoum = New Gizmox.WebGUI.Forms.Label()
        Me.lblopcaodois = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.SuspendLayout()
        '
        'lblmsg
        '
        Me.lblmsg.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblmsg.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.lblmsg.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmsg.ForeColor = System.Drawing.Color.Gray
        Me.lblmsg.Location = New System.Drawing.Point(12, 14)
        Me.lblmsg.Name = "lblmsg"
        Me.lblmsg.Size = New System.Drawing.Size(294, 92)
        Me.lblmsg.TabIndex = 4
        Me.lblmsg.Text = "..."
        '
        'lblopcaoum
        '
        Me.lblopcaoum.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblopcaoum.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.lblopcaoum.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.lblopcaoum.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblopcaoum.CustomTemplate = "BtSoTexto"
        Me.lblopcaoum.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblopcaoum.Location = New System.Drawing.Point(12, 111)
        Me.lblopcaoum.Name = "lblopcaoum"
        Me.lblopcaoum.Size = New System.Drawing.Size(294, 23)
        Me.lblopcaoum.TabIndex = 0
        Me.lblopcaoum.Text = "..."
        Me.lblopcaoum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblopcaodois
        '
        Me.lblopcaodois.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblopcaodois.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gainsboro)
        Me.lblopcaodois.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.lblopcaodois.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblopcaodois.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblopcaodois.Location = New System.Drawing.Point(12, 141)
        Me.lblopcaodois.Name = "lblopcaodois"
        Me.lblopcaodois.Size = New System.Drawing.Size(294, 23)
        Me.lblopcaodois.TabIndex = 0
        Me.lblopcaodois.Text = "..."
        Me.lblopcaodois.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'JEscolheUmaDeDuasOpcoes
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(59, Byte), Integer)))
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.Controls.Add(Me.lblopcaodois)
        Me.Controls.Add(Me.lblopcaoum)
        Me.Controls.Add(Me.lblmsg)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(320, 177)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblmsg As Gizmox.WebGUI.Forms.Label
    Private WithEvents lblopcaoum As Gizmox.WebGUI.Forms.Label
    Private WithEvents lblopcaodois As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

End Class
