<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEmail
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New Gizmox.WebGUI.Forms.TextBox()
        Me.Button1 = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(297, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.CustomTemplate = "btFuncionalidade"
        Me.Button1.Location = New System.Drawing.Point(317, 10)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Enviar"
        '
        'JEmail
        '
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(406, 41)
        Me.Text = "Email"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TextBox1 As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Button1 As Gizmox.WebGUI.Forms.Button
End Class
