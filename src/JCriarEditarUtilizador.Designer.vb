<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JCriarEditarUtilizador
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
        Dim Label2 As Gizmox.WebGUI.Forms.Label
        Dim lbNome As Gizmox.WebGUI.Forms.Label
        Dim Label1 As Gizmox.WebGUI.Forms.Label
        Dim Label4 As Gizmox.WebGUI.Forms.Label
        Me.txtPassword = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtNomeUtilizador = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtLogin = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtPassword1 = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.txtEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.btGravar = New Gizmox.WebGUI.Forms.Button()
        Label2 = New Gizmox.WebGUI.Forms.Label()
        lbNome = New Gizmox.WebGUI.Forms.Label()
        Label1 = New Gizmox.WebGUI.Forms.Label()
        Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'Label2
        '
        Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Label2.ForeColor = System.Drawing.Color.Black
        Label2.Location = New System.Drawing.Point(9, 63)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(62, 23)
        Label2.TabIndex = 0
        Label2.Text = "Password"
        Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbNome
        '
        lbNome.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        lbNome.ForeColor = System.Drawing.Color.Black
        lbNome.Location = New System.Drawing.Point(9, 11)
        lbNome.Name = "lbNome"
        lbNome.Size = New System.Drawing.Size(62, 23)
        lbNome.TabIndex = 0
        lbNome.Text = "Nome"
        lbNome.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Label1.ForeColor = System.Drawing.Color.Black
        Label1.Location = New System.Drawing.Point(9, 37)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(62, 23)
        Label1.TabIndex = 0
        Label1.Text = "Login"
        Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Label4.ForeColor = System.Drawing.Color.Black
        Label4.Location = New System.Drawing.Point(9, 89)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(62, 23)
        Label4.TabIndex = 0
        Label4.Text = "Email"
        Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.AllowDrag = False
        Me.txtPassword.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.txtPassword.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.txtPassword.ForeColor = System.Drawing.Color.DimGray
        Me.txtPassword.Location = New System.Drawing.Point(79, 65)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(181, 20)
        Me.txtPassword.TabIndex = 3
        '
        'txtNomeUtilizador
        '
        Me.txtNomeUtilizador.AllowDrag = False
        Me.txtNomeUtilizador.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.txtNomeUtilizador.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.txtNomeUtilizador.ForeColor = System.Drawing.Color.DimGray
        Me.txtNomeUtilizador.Location = New System.Drawing.Point(79, 13)
        Me.txtNomeUtilizador.Name = "txtNomeUtilizador"
        Me.txtNomeUtilizador.Size = New System.Drawing.Size(348, 20)
        Me.txtNomeUtilizador.TabIndex = 1
        '
        'txtLogin
        '
        Me.txtLogin.AllowDrag = False
        Me.txtLogin.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.txtLogin.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.txtLogin.ForeColor = System.Drawing.Color.DimGray
        Me.txtLogin.Location = New System.Drawing.Point(79, 39)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(181, 20)
        Me.txtLogin.TabIndex = 2
        '
        'txtPassword1
        '
        Me.txtPassword1.AllowDrag = False
        Me.txtPassword1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.txtPassword1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.txtPassword1.CustomStyle = "Watermark"
        Me.txtPassword1.ForeColor = System.Drawing.Color.DimGray
        Me.txtPassword1.Location = New System.Drawing.Point(267, 65)
        Me.txtPassword1.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.txtPassword1.Message = "Repetir password"
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(160, 20)
        Me.txtPassword1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtPassword1, "Preencher apenas se alterou a password")
        '
        'txtEmail
        '
        Me.txtEmail.AllowDrag = False
        Me.txtEmail.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.White)
        Me.txtEmail.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.txtEmail.ForeColor = System.Drawing.Color.DimGray
        Me.txtEmail.Location = New System.Drawing.Point(79, 91)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(348, 20)
        Me.txtEmail.TabIndex = 5
        '
        'btGravar
        '
        Me.btGravar.CustomTemplate = "btGuardarText"
        Me.btGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGravar.Location = New System.Drawing.Point(327, 121)
        Me.btGravar.Name = "btGravar"
        Me.btGravar.Size = New System.Drawing.Size(100, 23)
        Me.btGravar.TabIndex = 9
        Me.btGravar.Text = "Guardar"
        '
        'JCriarEditarUtilizador
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.btGravar)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Label4)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Label2)
        Me.Controls.Add(lbNome)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.txtPassword1)
        Me.Controls.Add(Me.txtNomeUtilizador)
        Me.Controls.Add(Me.txtLogin)
        Me.CustomTemplate = "PopUp"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(438, 152)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados do utilizador"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txtPassword As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents txtNomeUtilizador As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents txtLogin As Gizmox.WebGUI.Forms.TextBox
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents txtPassword1 As Gizmox.WebGUI.Forms.WatermarkTextBox
    Private WithEvents txtEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents btGravar As Gizmox.WebGUI.Forms.Button
End Class
