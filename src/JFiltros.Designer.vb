<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JFiltros
    Inherits InovarMais.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o código a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Flow = New Gizmox.WebGUI.Forms.FlowLayoutPanel
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel
        Me.btLimpar = New Gizmox.WebGUI.Forms.Button
        Me.btExcel = New Gizmox.WebGUI.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Flow
        '
        Me.Flow.AutoScroll = True
        Me.Flow.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Flow.Location = New System.Drawing.Point(0, 0)
        Me.Flow.Margin = New Gizmox.WebGUI.Forms.Padding(0, 10, 0, 10)
        Me.Flow.Name = "Flow"
        Me.Flow.Size = New System.Drawing.Size(957, 477)
        Me.Flow.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btLimpar)
        Me.Panel1.Controls.Add(Me.btExcel)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 477)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(957, 23)
        Me.Panel1.TabIndex = 1
        '
        'btLimpar
        '
        Me.btLimpar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Top), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btLimpar.CustomTemplate = "btFuncionalidade"
        Me.btLimpar.Location = New System.Drawing.Point(752, 0)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(100, 23)
        Me.btLimpar.TabIndex = 1
        Me.btLimpar.Text = "Limpar"
        '
        'btExcel
        '
        Me.btExcel.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Top), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btExcel.CustomTemplate = "btFuncionalidade"
        Me.btExcel.Location = New System.Drawing.Point(857, 0)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(100, 23)
        Me.btExcel.TabIndex = 1
        Me.btExcel.Text = "Filtrar"
        '
        'JFiltros
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Flow)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(957, 500)
        Me.Text = "Filtros avançados"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Flow As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btLimpar As Gizmox.WebGUI.Forms.Button
End Class
