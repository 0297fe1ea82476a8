<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JExpand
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
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.SuspendLayout()
        '
        'AspPageBox1
        '
        Me.AspPageBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox1.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox1.Name = "AspPageBox1"
        Me.AspPageBox1.Path = Nothing
        Me.AspPageBox1.Size = New System.Drawing.Size(800, 400)
        Me.AspPageBox1.TabIndex = 0
        '
        'JExpand
        '
        Me.Controls.Add(Me.AspPageBox1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.Fixed3D
        Me.Size = New System.Drawing.Size(800, 400)
        Me.Text = " "
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
End Class
