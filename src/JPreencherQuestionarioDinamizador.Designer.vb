<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JPreencherQuestionarioDinamizador
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlWrap As Global.Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents pnlBotoes As Global.Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents BtnAvaliar As Global.Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel1 As Global.Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Global.Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Global.Gizmox.WebGUI.Forms.Label
    Friend WithEvents btTooltip As Global.Gizmox.WebGUI.Forms.Panel

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlWrap = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.pnlBotoes = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.BtnAvaliar = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.btTooltip = New Gizmox.WebGUI.Forms.Panel()
        Me.pnlBotoes.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlWrap
        '
        Me.pnlWrap.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlWrap.AutoScroll = True
        Me.pnlWrap.BackColor = System.Drawing.Color.Transparent
        Me.pnlWrap.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.pnlWrap.Location = New System.Drawing.Point(0, 0)
        Me.pnlWrap.Name = "pnlWrap"
        Me.pnlWrap.Size = New System.Drawing.Size(947, 530)
        Me.pnlWrap.TabIndex = 0
        '
        'pnlBotoes
        '
        Me.pnlBotoes.Controls.Add(Me.BtnAvaliar)
        Me.pnlBotoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlBotoes.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.pnlBotoes.Location = New System.Drawing.Point(0, 526)
        Me.pnlBotoes.Name = "pnlBotoes"
        Me.pnlBotoes.Size = New System.Drawing.Size(947, 34)
        Me.pnlBotoes.TabIndex = 1
        '
        'BtnAvaliar
        '
        Me.BtnAvaliar.CustomTemplate = "btFuncionalidade"
        Me.BtnAvaliar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAvaliar.Location = New System.Drawing.Point(837, 6)
        Me.BtnAvaliar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 10, 0)
        Me.BtnAvaliar.Name = "BtnAvaliar"
        Me.BtnAvaliar.Size = New System.Drawing.Size(100, 23)
        Me.BtnAvaliar.TabIndex = 1
        Me.BtnAvaliar.Text = "Avaliar"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btTooltip)
        Me.Panel1.Location = New System.Drawing.Point(0, 534)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(395, 30)
        Me.Panel1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(239, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "* Pergunta obrigatória"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(24, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Pergunta com informação adicional"
        '
        'btTooltip
        '
        Me.btTooltip.CustomTemplate = "pnlHelp"
        Me.btTooltip.Location = New System.Drawing.Point(4, 8)
        Me.btTooltip.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.btTooltip.Name = "btTooltip"
        Me.btTooltip.Size = New System.Drawing.Size(15, 15)
        Me.btTooltip.TabIndex = 7
        '
        'JPreencherQuestionarioDinamizador
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlWrap)
        Me.Controls.Add(Me.pnlBotoes)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedDialog
        Me.Size = New System.Drawing.Size(947, 564)
        Me.Text = " Proposta"
        Me.pnlBotoes.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
