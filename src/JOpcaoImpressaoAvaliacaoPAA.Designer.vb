<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcaoImpressaoAvaliacaoPAA
    Inherits InovarMais.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Web Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Web Form Designer.
    'Pode ser modificado usando o Web Form Designer.
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btDoc = New Gizmox.WebGUI.Forms.Button()
        Me.btPdf = New Gizmox.WebGUI.Forms.Button()
        Me.rbt2P = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbt1P = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtGlobal = New Gizmox.WebGUI.Forms.RadioButton()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbt3P = New Gizmox.WebGUI.Forms.RadioButton()
        Me.ckbTabelas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btDoc
        '
        Me.btDoc.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btDoc.CustomTemplate = "btWord"
        Me.btDoc.Location = New System.Drawing.Point(136, 189)
        Me.btDoc.Name = "btDoc"
        Me.btDoc.Size = New System.Drawing.Size(25, 25)
        Me.btDoc.TabIndex = 1
        Me.btDoc.Text = "Button2"
        '
        'btPdf
        '
        Me.btPdf.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btPdf.CustomTemplate = "btPdf"
        Me.btPdf.Location = New System.Drawing.Point(111, 189)
        Me.btPdf.Name = "btPdf"
        Me.btPdf.Size = New System.Drawing.Size(25, 25)
        Me.btPdf.TabIndex = 1
        Me.btPdf.Text = "Button1"
        '
        'rbt2P
        '
        Me.rbt2P.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbt2P.Location = New System.Drawing.Point(14, 76)
        Me.rbt2P.Name = "rbt2P"
        Me.rbt2P.Size = New System.Drawing.Size(147, 17)
        Me.rbt2P.TabIndex = 0
        Me.rbt2P.Text = "2.º Período"
        '
        'rbt1P
        '
        Me.rbt1P.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbt1P.Location = New System.Drawing.Point(14, 49)
        Me.rbt1P.Name = "rbt1P"
        Me.rbt1P.Size = New System.Drawing.Size(147, 17)
        Me.rbt1P.TabIndex = 0
        Me.rbt1P.Text = "1.º Período"
        '
        'rbtGlobal
        '
        Me.rbtGlobal.Checked = True
        Me.rbtGlobal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtGlobal.Location = New System.Drawing.Point(14, 22)
        Me.rbtGlobal.Name = "rbtGlobal"
        Me.rbtGlobal.Size = New System.Drawing.Size(147, 17)
        Me.rbtGlobal.TabIndex = 0
        Me.rbtGlobal.Text = "Global"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbt3P)
        Me.GroupBox3.Controls.Add(Me.rbt2P)
        Me.GroupBox3.Controls.Add(Me.rbt1P)
        Me.GroupBox3.Controls.Add(Me.rbtGlobal)
        Me.GroupBox3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Standard
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(165, 136)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Intervalo a considerar"
        '
        'rbt3P
        '
        Me.rbt3P.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbt3P.Location = New System.Drawing.Point(14, 103)
        Me.rbt3P.Name = "rbt3P"
        Me.rbt3P.Size = New System.Drawing.Size(147, 17)
        Me.rbt3P.TabIndex = 0
        Me.rbt3P.Text = "3.º Período"
        '
        'ckbTabelas
        '
        Me.ckbTabelas.Location = New System.Drawing.Point(14, 145)
        Me.ckbTabelas.Name = "ckbTabelas"
        Me.ckbTabelas.Size = New System.Drawing.Size(142, 33)
        Me.ckbTabelas.TabIndex = 2
        Me.ckbTabelas.Text = "Incluir grelha com as atividades"
        '
        'JOpcaoImpressaoAvaliacaoPAA
        '
        Me.Controls.Add(Me.ckbTabelas)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btPdf)
        Me.Controls.Add(Me.btDoc)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(165, 218)
        Me.Text = "Opções"
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btPdf As Gizmox.WebGUI.Forms.Button
    Friend WithEvents rbt2P As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbt1P As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtGlobal As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents rbt3P As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents ckbTabelas As Gizmox.WebGUI.Forms.CheckBox

End Class
