<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuQuestionarios
    Inherits InovarMais.Core.Web.UserControlBase

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbxQuestionario = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btRecuperar = New Gizmox.WebGUI.Forms.Button()
        Me.pnlWrap = New Gizmox.WebGUI.Forms.Panel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbxQuestionario
        '
        Me.cbxQuestionario.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.cbxQuestionario.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cbxQuestionario.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cbxQuestionario.ForeColor = System.Drawing.Color.Black
        Me.cbxQuestionario.FormattingEnabled = True
        Me.cbxQuestionario.Location = New System.Drawing.Point(92, 6)
        Me.cbxQuestionario.Name = "cbxQuestionario"
        Me.cbxQuestionario.Size = New System.Drawing.Size(414, 24)
        Me.cbxQuestionario.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Questionário"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btRecuperar)
        Me.Panel1.Controls.Add(Me.cbxQuestionario)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(905, 35)
        Me.Panel1.TabIndex = 2
        '
        'btRecuperar
        '
        Me.btRecuperar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btRecuperar.CustomTemplate = "btFuncionalidade"
        Me.btRecuperar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRecuperar.Location = New System.Drawing.Point(795, 6)
        Me.btRecuperar.Name = "btRecuperar"
        Me.btRecuperar.Size = New System.Drawing.Size(100, 23)
        Me.btRecuperar.TabIndex = 1
        Me.btRecuperar.Text = "Recuperar"
        Me.ToolTip1.SetToolTip(Me.btRecuperar, "Recuperar questionários do ano anterior" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'pnlWrap
        '
        Me.pnlWrap.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.pnlWrap.Location = New System.Drawing.Point(0, 35)
        Me.pnlWrap.Name = "pnlWrap"
        Me.pnlWrap.Size = New System.Drawing.Size(905, 559)
        Me.pnlWrap.TabIndex = 3
        '
        'MenuQuestionarios
        '
        Me.Controls.Add(Me.pnlWrap)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(905, 594)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cbxQuestionario As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents pnlWrap As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btRecuperar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
