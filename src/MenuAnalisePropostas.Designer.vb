<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuAnalisePropostas
    Inherits Gizmox.WebGUI.Forms.UserControl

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
        Me.Flow = New Gizmox.WebGUI.Forms.Panel
        Me.SuspendLayout()
        '
        'Flow
        '
        Me.Flow.AutoScroll = True
        Me.Flow.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Flow.Location = New System.Drawing.Point(0, 0)
        Me.Flow.Name = "Flow"
        Me.Flow.Size = New System.Drawing.Size(1000, 600)
        Me.Flow.TabIndex = 0
        '
        'MenuAnalisePropostas
        '
        Me.Controls.Add(Me.Flow)
        Me.CustomTemplate = "pnlBackGround"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Flow As Gizmox.WebGUI.Forms.Panel

End Class
