<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JValidacoes
    Inherits Gizmox.WebGUI.Forms.Form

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
        Me.lblAprovar = New Gizmox.WebGUI.Forms.Label()
        Me.lblPublicar = New Gizmox.WebGUI.Forms.Label()
        Me.lblAvaliar = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblPublicarCount = New Gizmox.WebGUI.Forms.Label()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblAvaliarCount = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblAprovarCount = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAprovar
        '
        Me.lblAprovar.BackColor = System.Drawing.Color.Transparent
        Me.lblAprovar.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblAprovar.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblAprovar.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAprovar.ForeColor = System.Drawing.Color.White
        Me.lblAprovar.Location = New System.Drawing.Point(0, 0)
        Me.lblAprovar.Name = "lblAprovar"
        Me.lblAprovar.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.lblAprovar.Size = New System.Drawing.Size(451, 27)
        Me.lblAprovar.TabIndex = 0
        Me.lblAprovar.Text = "Propostas por aprovar"
        Me.lblAprovar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblAprovar, "Clique para mais detalhes")
        '
        'lblPublicar
        '
        Me.lblPublicar.BackColor = System.Drawing.Color.Transparent
        Me.lblPublicar.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblPublicar.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblPublicar.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublicar.ForeColor = System.Drawing.Color.White
        Me.lblPublicar.Location = New System.Drawing.Point(0, 0)
        Me.lblPublicar.Name = "lblPublicar"
        Me.lblPublicar.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.lblPublicar.Size = New System.Drawing.Size(451, 27)
        Me.lblPublicar.TabIndex = 0
        Me.lblPublicar.Text = "Propostas por publicar"
        Me.lblPublicar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPublicar, "Clique para mais detalhes")
        '
        'lblAvaliar
        '
        Me.lblAvaliar.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.lblAvaliar.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.lblAvaliar.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblAvaliar.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvaliar.ForeColor = System.Drawing.Color.White
        Me.lblAvaliar.Location = New System.Drawing.Point(0, 0)
        Me.lblAvaliar.Name = "lblAvaliar"
        Me.lblAvaliar.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.lblAvaliar.Size = New System.Drawing.Size(451, 27)
        Me.lblAvaliar.TabIndex = 0
        Me.lblAvaliar.Text = "Atividades por avaliar"
        Me.lblAvaliar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblAvaliar, "Clique para mais detalhes")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblPublicarCount)
        Me.Panel1.Controls.Add(Me.lblPublicar)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 27)
        Me.Panel1.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 27)
        Me.Panel1.TabIndex = 2
        '
        'lblPublicarCount
        '
        Me.lblPublicarCount.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblPublicarCount.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPublicarCount.ForeColor = System.Drawing.Color.White
        Me.lblPublicarCount.Location = New System.Drawing.Point(451, 0)
        Me.lblPublicarCount.Name = "lblPublicarCount"
        Me.lblPublicarCount.Size = New System.Drawing.Size(38, 27)
        Me.lblPublicarCount.TabIndex = 3
        Me.lblPublicarCount.Text = "0"
        Me.lblPublicarCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.Panel2.Controls.Add(Me.lblAvaliarCount)
        Me.Panel2.Controls.Add(Me.lblAvaliar)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(489, 27)
        Me.Panel2.TabIndex = 2
        '
        'lblAvaliarCount
        '
        Me.lblAvaliarCount.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblAvaliarCount.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvaliarCount.ForeColor = System.Drawing.Color.White
        Me.lblAvaliarCount.Location = New System.Drawing.Point(451, 0)
        Me.lblAvaliarCount.Name = "lblAvaliarCount"
        Me.lblAvaliarCount.Size = New System.Drawing.Size(38, 27)
        Me.lblAvaliarCount.TabIndex = 3
        Me.lblAvaliarCount.Text = "0"
        Me.lblAvaliarCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.Panel3.Controls.Add(Me.lblAprovarCount)
        Me.Panel3.Controls.Add(Me.lblAprovar)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 54)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(489, 27)
        Me.Panel3.TabIndex = 2
        '
        'lblAprovarCount
        '
        Me.lblAprovarCount.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblAprovarCount.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAprovarCount.ForeColor = System.Drawing.Color.White
        Me.lblAprovarCount.Location = New System.Drawing.Point(451, 0)
        Me.lblAprovarCount.Name = "lblAprovarCount"
        Me.lblAprovarCount.Size = New System.Drawing.Size(38, 27)
        Me.lblAprovarCount.TabIndex = 3
        Me.lblAprovarCount.Text = "0"
        Me.lblAprovarCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'JValidacoes
        '
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(489, 85)
        Me.Text = "Alertas"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblAprovar As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblPublicar As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblAvaliar As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblPublicarCount As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAvaliarCount As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAprovarCount As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
