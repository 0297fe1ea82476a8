<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcaoImpressaoRelatorioPAA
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbtSubmetidas = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtAprovadas = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtTotal = New Gizmox.WebGUI.Forms.RadioButton()
        Me.btDoc = New Gizmox.WebGUI.Forms.Button()
        Me.btPdf = New Gizmox.WebGUI.Forms.Button()
        Me.ckbTextos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.rbtCategoria = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtEstrutura = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtAltura = New Gizmox.WebGUI.Forms.RadioButton()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbt2P = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbt1P = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtGlobal = New Gizmox.WebGUI.Forms.RadioButton()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.rbt3P = New Gizmox.WebGUI.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtSubmetidas)
        Me.GroupBox1.Controls.Add(Me.rbtAprovadas)
        Me.GroupBox1.Controls.Add(Me.rbtTotal)
        Me.GroupBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(165, 111)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Propostas"
        '
        'rbtSubmetidas
        '
        Me.rbtSubmetidas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtSubmetidas.Location = New System.Drawing.Point(14, 76)
        Me.rbtSubmetidas.Name = "rbtSubmetidas"
        Me.rbtSubmetidas.Size = New System.Drawing.Size(138, 17)
        Me.rbtSubmetidas.TabIndex = 0
        Me.rbtSubmetidas.Text = "Propostas submetidas"
        '
        'rbtAprovadas
        '
        Me.rbtAprovadas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAprovadas.Location = New System.Drawing.Point(14, 49)
        Me.rbtAprovadas.Name = "rbtAprovadas"
        Me.rbtAprovadas.Size = New System.Drawing.Size(138, 17)
        Me.rbtAprovadas.TabIndex = 0
        Me.rbtAprovadas.Text = "Propostas aprovadas"
        '
        'rbtTotal
        '
        Me.rbtTotal.Checked = True
        Me.rbtTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtTotal.Location = New System.Drawing.Point(14, 22)
        Me.rbtTotal.Name = "rbtTotal"
        Me.rbtTotal.Size = New System.Drawing.Size(123, 17)
        Me.rbtTotal.TabIndex = 0
        Me.rbtTotal.Text = "Total"
        '
        'btDoc
        '
        Me.btDoc.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btDoc.CustomTemplate = "btWord"
        Me.btDoc.Location = New System.Drawing.Point(136, 416)
        Me.btDoc.Name = "btDoc"
        Me.btDoc.Size = New System.Drawing.Size(25, 25)
        Me.btDoc.TabIndex = 1
        Me.btDoc.Text = "Button2"
        '
        'btPdf
        '
        Me.btPdf.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btPdf.CustomTemplate = "btPdf"
        Me.btPdf.Location = New System.Drawing.Point(111, 416)
        Me.btPdf.Name = "btPdf"
        Me.btPdf.Size = New System.Drawing.Size(25, 25)
        Me.btPdf.TabIndex = 1
        Me.btPdf.Text = "Button1"
        '
        'ckbTextos
        '
        Me.ckbTextos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ckbTextos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbTextos.Location = New System.Drawing.Point(14, 366)
        Me.ckbTextos.Name = "ckbTextos"
        Me.ckbTextos.Size = New System.Drawing.Size(139, 33)
        Me.ckbTextos.TabIndex = 2
        Me.ckbTextos.Text = "Incluir notas finais dos períodos"
        '
        'rbtCategoria
        '
        Me.rbtCategoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtCategoria.Location = New System.Drawing.Point(14, 76)
        Me.rbtCategoria.Name = "rbtCategoria"
        Me.rbtCategoria.Size = New System.Drawing.Size(147, 17)
        Me.rbtCategoria.TabIndex = 0
        Me.rbtCategoria.Text = "Categoria/Modalidade"
        '
        'rbtEstrutura
        '
        Me.rbtEstrutura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtEstrutura.Location = New System.Drawing.Point(14, 49)
        Me.rbtEstrutura.Name = "rbtEstrutura"
        Me.rbtEstrutura.Size = New System.Drawing.Size(147, 17)
        Me.rbtEstrutura.TabIndex = 0
        Me.rbtEstrutura.Text = "Estrutura/Área"
        '
        'rbtAltura
        '
        Me.rbtAltura.Checked = True
        Me.rbtAltura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAltura.Location = New System.Drawing.Point(14, 22)
        Me.rbtAltura.Name = "rbtAltura"
        Me.rbtAltura.Size = New System.Drawing.Size(147, 17)
        Me.rbtAltura.TabIndex = 0
        Me.rbtAltura.Text = "Altura de realização"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtCategoria)
        Me.GroupBox2.Controls.Add(Me.rbtEstrutura)
        Me.GroupBox2.Controls.Add(Me.rbtAltura)
        Me.GroupBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(0, 111)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(165, 111)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Organização"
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
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(0, 222)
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
        'JOpcaoImpressaoRelatorioPAA
        '
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.ckbTextos)
        Me.Controls.Add(Me.btPdf)
        Me.Controls.Add(Me.btDoc)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(165, 445)
        Me.Text = "Opções"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents rbtSubmetidas As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtAprovadas As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtTotal As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents btDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btPdf As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ckbTextos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents rbtCategoria As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtEstrutura As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtAltura As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents rbt2P As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbt1P As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtGlobal As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents rbt3P As Gizmox.WebGUI.Forms.RadioButton
End Class
