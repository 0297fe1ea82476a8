<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolheConfigPAA
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.PAProposta = New Gizmox.WebGUI.Forms.Panel
        Me.lblPAA = New Gizmox.WebGUI.Forms.Label
        Me.PAAvaliacao = New Gizmox.WebGUI.Forms.Panel
        Me.lblAvaliacao = New Gizmox.WebGUI.Forms.Label
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip
        Me.PAProposta.SuspendLayout()
        Me.PAAvaliacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAProposta
        '
        Me.PAProposta.Controls.Add(Me.lblPAA)
        Me.PAProposta.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PAProposta.Location = New System.Drawing.Point(0, 0)
        Me.PAProposta.Name = "PAProposta"
        Me.PAProposta.Size = New System.Drawing.Size(290, 30)
        Me.PAProposta.TabIndex = 0
        '
        'lblPAA
        '
        Me.lblPAA.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblPAA.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblPAA.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPAA.Location = New System.Drawing.Point(0, 0)
        Me.lblPAA.Name = "lblPAA"
        Me.lblPAA.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.lblPAA.Size = New System.Drawing.Size(290, 30)
        Me.lblPAA.TabIndex = 0
        Me.lblPAA.Text = "Plano anual de atividades"
        Me.lblPAA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAvaliacao
        '
        Me.PAAvaliacao.Controls.Add(Me.lblAvaliacao)
        Me.PAAvaliacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PAAvaliacao.Location = New System.Drawing.Point(0, 30)
        Me.PAAvaliacao.Name = "PAAvaliacao"
        Me.PAAvaliacao.Size = New System.Drawing.Size(290, 29)
        Me.PAAvaliacao.TabIndex = 0
        '
        'lblAvaliacao
        '
        Me.lblAvaliacao.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblAvaliacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblAvaliacao.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvaliacao.Location = New System.Drawing.Point(0, 0)
        Me.lblAvaliacao.Name = "lblAvaliacao"
        Me.lblAvaliacao.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.lblAvaliacao.Size = New System.Drawing.Size(290, 29)
        Me.lblAvaliacao.TabIndex = 0
        Me.lblAvaliacao.Text = "Avaliação do plano anual de atividades"
        Me.lblAvaliacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JEscolheConfigPAA
        '
        Me.Controls.Add(Me.PAAvaliacao)
        Me.Controls.Add(Me.PAProposta)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(290, 59)
        Me.Text = "Configuração"
        Me.PAProposta.ResumeLayout(False)
        Me.PAAvaliacao.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PAProposta As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblPAA As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAAvaliacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAvaliacao As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

End Class
