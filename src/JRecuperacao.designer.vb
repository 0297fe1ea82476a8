<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRecuperacao
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JRecuperacao))
        Me.rbtCompleta = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtSimples = New Gizmox.WebGUI.Forms.RadioButton()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'rbtCompleta
        '
        Me.rbtCompleta.BackColor = System.Drawing.Color.Transparent
        Me.rbtCompleta.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.rbtCompleta.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.rbtCompleta.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.rbtCompleta.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtCompleta.Location = New System.Drawing.Point(0, 87)
        Me.rbtCompleta.Name = "rbtCompleta"
        Me.rbtCompleta.Padding = New Gizmox.WebGUI.Forms.Padding(20, 0, 0, 0)
        Me.rbtCompleta.Size = New System.Drawing.Size(664, 25)
        Me.rbtCompleta.TabIndex = 0
        Me.rbtCompleta.Text = "Clonar o plano"
        '
        'rbtSimples
        '
        Me.rbtSimples.BackColor = System.Drawing.Color.Transparent
        Me.rbtSimples.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.rbtSimples.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.rbtSimples.Checked = True
        Me.rbtSimples.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.rbtSimples.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtSimples.Location = New System.Drawing.Point(0, 0)
        Me.rbtSimples.Name = "rbtSimples"
        Me.rbtSimples.Padding = New Gizmox.WebGUI.Forms.Padding(20, 0, 0, 0)
        Me.rbtSimples.Size = New System.Drawing.Size(664, 25)
        Me.rbtSimples.TabIndex = 0
        Me.rbtSimples.Text = "Apenas objetivos e estruturas"
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New Gizmox.WebGUI.Forms.Padding(20, 5, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(664, 62)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label2
        '
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(0, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(20, 5, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(664, 145)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btFuncionalidade"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(555, 263)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Recuperar"
        '
        'JRecuperacao
        '
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbtCompleta)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbtSimples)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(664, 295)
        Me.Text = "Recuperar informação do plano anterior"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rbtCompleta As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtSimples As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
End Class
