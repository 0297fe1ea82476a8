<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAddGraficoPublicacoes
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
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTitulo = New Gizmox.WebGUI.Forms.TextBox()
        Me.rbtCircular = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtBarrasPerc = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtBarrasAbs = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtGrande = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtMedio = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtPequeno = New Gizmox.WebGUI.Forms.RadioButton()
        Me.cmb1Serie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmb2Serie = New Gizmox.WebGUI.Forms.ComboBox()
        Me.GroupBox1 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.GroupBox2 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.btGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btRemover = New Gizmox.WebGUI.Forms.Button()
        Me.cmbQuestionario = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(4, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Titulo do gráfico:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(22, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Tipo de gráfico:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(379, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 17)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Área do gráfico:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(9, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(154, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Informação a incluir:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(22, 214)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "1ª série"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(22, 237)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "2ª série (opcional):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTitulo
        '
        Me.txtTitulo.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtTitulo.Location = New System.Drawing.Point(118, 39)
        Me.txtTitulo.Name = "txtTitulo"
        Me.txtTitulo.Size = New System.Drawing.Size(405, 20)
        Me.txtTitulo.TabIndex = 1
        '
        'rbtCircular
        '
        Me.rbtCircular.AutoSize = True
        Me.rbtCircular.Checked = True
        Me.rbtCircular.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.rbtCircular.Location = New System.Drawing.Point(13, 13)
        Me.rbtCircular.Name = "rbtCircular"
        Me.rbtCircular.Size = New System.Drawing.Size(66, 20)
        Me.rbtCircular.TabIndex = 2
        Me.rbtCircular.Text = "Circular"
        '
        'rbtBarrasPerc
        '
        Me.rbtBarrasPerc.AutoSize = True
        Me.rbtBarrasPerc.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.rbtBarrasPerc.Location = New System.Drawing.Point(13, 35)
        Me.rbtBarrasPerc.Name = "rbtBarrasPerc"
        Me.rbtBarrasPerc.Size = New System.Drawing.Size(197, 20)
        Me.rbtBarrasPerc.TabIndex = 2
        Me.rbtBarrasPerc.Text = "Barras (frequência relativa, em %)"
        '
        'rbtBarrasAbs
        '
        Me.rbtBarrasAbs.AutoSize = True
        Me.rbtBarrasAbs.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.rbtBarrasAbs.Location = New System.Drawing.Point(13, 57)
        Me.rbtBarrasAbs.Name = "rbtBarrasAbs"
        Me.rbtBarrasAbs.Size = New System.Drawing.Size(225, 20)
        Me.rbtBarrasAbs.TabIndex = 2
        Me.rbtBarrasAbs.Text = "Barras (frequência absoluta, contagem)"
        '
        'rbtGrande
        '
        Me.rbtGrande.AutoSize = True
        Me.rbtGrande.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.rbtGrande.Location = New System.Drawing.Point(10, 57)
        Me.rbtGrande.Name = "rbtGrande"
        Me.rbtGrande.Size = New System.Drawing.Size(91, 20)
        Me.rbtGrande.TabIndex = 2
        Me.rbtGrande.Text = "Grande (3x1)"
        '
        'rbtMedio
        '
        Me.rbtMedio.AutoSize = True
        Me.rbtMedio.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.rbtMedio.Location = New System.Drawing.Point(10, 35)
        Me.rbtMedio.Name = "rbtMedio"
        Me.rbtMedio.Size = New System.Drawing.Size(84, 20)
        Me.rbtMedio.TabIndex = 2
        Me.rbtMedio.Text = "Médio (2x1)"
        '
        'rbtPequeno
        '
        Me.rbtPequeno.AutoSize = True
        Me.rbtPequeno.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.rbtPequeno.Location = New System.Drawing.Point(10, 13)
        Me.rbtPequeno.Name = "rbtPequeno"
        Me.rbtPequeno.Size = New System.Drawing.Size(97, 20)
        Me.rbtPequeno.TabIndex = 2
        Me.rbtPequeno.Text = "Pequeno (1x1)"
        '
        'cmb1Serie
        '
        Me.cmb1Serie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmb1Serie.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cmb1Serie.FormattingEnabled = True
        Me.cmb1Serie.Location = New System.Drawing.Point(129, 211)
        Me.cmb1Serie.Name = "cmb1Serie"
        Me.cmb1Serie.Size = New System.Drawing.Size(394, 24)
        Me.cmb1Serie.TabIndex = 3
        '
        'cmb2Serie
        '
        Me.cmb2Serie.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmb2Serie.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cmb2Serie.FormattingEnabled = True
        Me.cmb2Serie.Location = New System.Drawing.Point(129, 234)
        Me.cmb2Serie.Name = "cmb2Serie"
        Me.cmb2Serie.Size = New System.Drawing.Size(394, 24)
        Me.cmb2Serie.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbtCircular)
        Me.GroupBox1.Controls.Add(Me.rbtBarrasPerc)
        Me.GroupBox1.Controls.Add(Me.rbtBarrasAbs)
        Me.GroupBox1.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 91)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 90)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbtPequeno)
        Me.GroupBox2.Controls.Add(Me.rbtGrande)
        Me.GroupBox2.Controls.Add(Me.rbtMedio)
        Me.GroupBox2.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(372, 91)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(151, 90)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'btGuardar
        '
        Me.btGuardar.CustomTemplate = "btGuardarText"
        Me.btGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGuardar.Location = New System.Drawing.Point(424, 263)
        Me.btGuardar.Name = "btGuardar"
        Me.btGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btGuardar.TabIndex = 0
        Me.btGuardar.Text = "Guardar"
        '
        'btRemover
        '
        Me.btRemover.CustomTemplate = "btRemoverText"
        Me.btRemover.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRemover.Location = New System.Drawing.Point(319, 263)
        Me.btRemover.Name = "btRemover"
        Me.btRemover.Size = New System.Drawing.Size(100, 23)
        Me.btRemover.TabIndex = 0
        Me.btRemover.Text = "Remover"
        '
        'cmbQuestionario
        '
        Me.cmbQuestionario.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbQuestionario.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cmbQuestionario.FormattingEnabled = True
        Me.cmbQuestionario.Location = New System.Drawing.Point(118, 5)
        Me.cmbQuestionario.Name = "cmbQuestionario"
        Me.cmbQuestionario.Size = New System.Drawing.Size(405, 24)
        Me.cmbQuestionario.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(4, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 17)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Questionário:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'JAddGraficoPublicacoes
        '
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbQuestionario)
        Me.Controls.Add(Me.btRemover)
        Me.Controls.Add(Me.btGuardar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmb2Serie)
        Me.Controls.Add(Me.cmb1Serie)
        Me.Controls.Add(Me.txtTitulo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(533, 294)
        Me.Text = "Gráfico"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTitulo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents rbtCircular As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtBarrasPerc As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtBarrasAbs As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtGrande As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtMedio As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtPequeno As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents cmb1Serie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmb2Serie As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents GroupBox1 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents GroupBox2 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents btGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btRemover As Gizmox.WebGUI.Forms.Button
    Friend WithEvents cmbQuestionario As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
End Class
