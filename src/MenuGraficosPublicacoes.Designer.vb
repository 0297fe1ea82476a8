<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuGraficosPublicacoes
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btNovoGrafico = New Gizmox.WebGUI.Forms.Button()
        Me.FlowGraficos = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btNovoGrafico)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 25)
        Me.Panel1.TabIndex = 0
        '
        'btNovoGrafico
        '
        Me.btNovoGrafico.CustomTemplate = "btFuncionalidade"
        Me.btNovoGrafico.Location = New System.Drawing.Point(0, 2)
        Me.btNovoGrafico.Name = "btNovoGrafico"
        Me.btNovoGrafico.Size = New System.Drawing.Size(100, 23)
        Me.btNovoGrafico.TabIndex = 0
        Me.btNovoGrafico.Text = "Novo gráfico"
        '
        'FlowGraficos
        '
        Me.FlowGraficos.AutoScroll = True
        Me.FlowGraficos.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.FlowGraficos.Location = New System.Drawing.Point(0, 25)
        Me.FlowGraficos.Name = "FlowGraficos"
        Me.FlowGraficos.Size = New System.Drawing.Size(1000, 375)
        Me.FlowGraficos.TabIndex = 1
        '
        'MenuGraficosPublicacoes
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.FlowGraficos)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(1000, 400)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents FlowGraficos As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents btNovoGrafico As Gizmox.WebGUI.Forms.Button

End Class
