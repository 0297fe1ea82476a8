<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuConfigTecnica
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MenuConfigTecnica))
        Me.txtPorta = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtPassword = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtLogin = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtServidor = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.ckbSSL = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btTestar = New Gizmox.WebGUI.Forms.Button()
        Me.PAEndPoint = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblInstrucoes = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.LinkLabel1 = New Gizmox.WebGUI.Forms.LinkLabel()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.ckbDispEndPoints = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.dtpMinutos = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.dtpHoras = New Gizmox.WebGUI.Forms.NumericUpDown()
        Me.btGuardar2 = New Gizmox.WebGUI.Forms.Button()
        Me.rbtHorarioEspecifico = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtPrimeiraHoraDisponivel = New Gizmox.WebGUI.Forms.RadioButton()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.dtpMinutos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpHoras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtPorta
        '
        Me.txtPorta.Location = New System.Drawing.Point(423, 8)
        Me.txtPorta.Name = "txtPorta"
        Me.txtPorta.Size = New System.Drawing.Size(43, 20)
        Me.txtPorta.TabIndex = 2
        Me.txtPorta.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(116, 60)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(254, 20)
        Me.txtPassword.TabIndex = 2
        '
        'txtLogin
        '
        Me.txtLogin.Location = New System.Drawing.Point(116, 34)
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(254, 20)
        Me.txtLogin.TabIndex = 2
        '
        'txtServidor
        '
        Me.txtServidor.Location = New System.Drawing.Point(116, 8)
        Me.txtServidor.Name = "txtServidor"
        Me.txtServidor.Size = New System.Drawing.Size(254, 20)
        Me.txtServidor.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(11, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 17)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Password SMTP"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbSSL
        '
        Me.ckbSSL.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbSSL.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbSSL.Location = New System.Drawing.Point(473, 9)
        Me.ckbSSL.Name = "ckbSSL"
        Me.ckbSSL.Size = New System.Drawing.Size(43, 20)
        Me.ckbSSL.TabIndex = 2
        Me.ckbSSL.Text = "SSL"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(380, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 17)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Porta"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(11, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 17)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Login SMTP"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(11, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 17)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Servidor de SMTP"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(776, 60)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'Label1
        '
        Me.Label1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Label1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Label1.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label1.Size = New System.Drawing.Size(881, 40)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Configurar conta de correio eletrónico"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btTestar)
        Me.Panel1.Controls.Add(Me.btnGuardar)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtPassword)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtLogin)
        Me.Panel1.Controls.Add(Me.ckbSSL)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txtServidor)
        Me.Panel1.Controls.Add(Me.txtPorta)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 147)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(881, 88)
        Me.Panel1.TabIndex = 7
        '
        'btTestar
        '
        Me.btTestar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btTestar.CustomTemplate = "btGuardarText"
        Me.btTestar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btTestar.Location = New System.Drawing.Point(776, 32)
        Me.btTestar.Name = "btTestar"
        Me.btTestar.Size = New System.Drawing.Size(100, 23)
        Me.btTestar.TabIndex = 1
        Me.btTestar.Text = "Testar"
        '
        'PAEndPoint
        '
        Me.PAEndPoint.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAEndPoint.Location = New System.Drawing.Point(0, 536)
        Me.PAEndPoint.Name = "PAEndPoint"
        Me.PAEndPoint.Size = New System.Drawing.Size(881, 545)
        Me.PAEndPoint.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Label2.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Label2.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(0, 235)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label2.Size = New System.Drawing.Size(881, 40)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Ligações externas ao PAA"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblInstrucoes
        '
        Me.lblInstrucoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblInstrucoes.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lblInstrucoes.Location = New System.Drawing.Point(0, 0)
        Me.lblInstrucoes.Name = "lblInstrucoes"
        Me.lblInstrucoes.Padding = New Gizmox.WebGUI.Forms.Padding(10)
        Me.lblInstrucoes.Size = New System.Drawing.Size(881, 224)
        Me.lblInstrucoes.TabIndex = 9
        Me.lblInstrucoes.Text = resources.GetString("lblInstrucoes.Text")
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.lblInstrucoes)
        Me.Panel3.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 275)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(881, 261)
        Me.Panel3.TabIndex = 10
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LinkLabel1)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel5.DockPadding.Bottom = 5
        Me.Panel5.DockPadding.Left = 10
        Me.Panel5.DockPadding.Right = 5
        Me.Panel5.DockPadding.Top = 5
        Me.Panel5.Location = New System.Drawing.Point(0, 224)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New Gizmox.WebGUI.Forms.Padding(10, 5, 5, 5)
        Me.Panel5.Size = New System.Drawing.Size(881, 33)
        Me.Panel5.TabIndex = 11
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.LinkLabel1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(415, 5)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Padding = New Gizmox.WebGUI.Forms.Padding(0, 3, 0, 0)
        Me.LinkLabel1.Size = New System.Drawing.Size(61, 19)
        Me.LinkLabel1.TabIndex = 11
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LinkLabel1"
        '
        'Label3
        '
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(405, 23)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "4) Para divulgar o calendário público do plano anual de atividades use o caminho"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ckbDispEndPoints
        '
        Me.ckbDispEndPoints.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ckbDispEndPoints.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbDispEndPoints.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbDispEndPoints.Location = New System.Drawing.Point(592, 123)
        Me.ckbDispEndPoints.Name = "ckbDispEndPoints"
        Me.ckbDispEndPoints.Size = New System.Drawing.Size(199, 20)
        Me.ckbDispEndPoints.TabIndex = 2
        Me.ckbDispEndPoints.Text = "Disponibilizar ligações externas"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label4)
        Me.Panel6.Controls.Add(Me.dtpMinutos)
        Me.Panel6.Controls.Add(Me.dtpHoras)
        Me.Panel6.Controls.Add(Me.btGuardar2)
        Me.Panel6.Controls.Add(Me.rbtHorarioEspecifico)
        Me.Panel6.Controls.Add(Me.rbtPrimeiraHoraDisponivel)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 40)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(881, 67)
        Me.Panel6.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(304, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 23)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = ":"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpMinutos
        '
        Me.dtpMinutos.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.dtpMinutos.CurrentValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.dtpMinutos.Enabled = False
        Me.dtpMinutos.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpMinutos.Location = New System.Drawing.Point(320, 36)
        Me.dtpMinutos.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.dtpMinutos.Name = "dtpMinutos"
        Me.dtpMinutos.Size = New System.Drawing.Size(44, 20)
        Me.dtpMinutos.TabIndex = 3
        '
        'dtpHoras
        '
        Me.dtpHoras.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.dtpHoras.CurrentValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.dtpHoras.Enabled = False
        Me.dtpHoras.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpHoras.Location = New System.Drawing.Point(260, 36)
        Me.dtpHoras.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.dtpHoras.Name = "dtpHoras"
        Me.dtpHoras.Size = New System.Drawing.Size(44, 20)
        Me.dtpHoras.TabIndex = 3
        '
        'btGuardar2
        '
        Me.btGuardar2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGuardar2.CustomTemplate = "btGuardarText"
        Me.btGuardar2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGuardar2.Location = New System.Drawing.Point(776, 35)
        Me.btGuardar2.Name = "btGuardar2"
        Me.btGuardar2.Size = New System.Drawing.Size(100, 23)
        Me.btGuardar2.TabIndex = 1
        Me.btGuardar2.Text = "Guardar"
        '
        'rbtHorarioEspecifico
        '
        Me.rbtHorarioEspecifico.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtHorarioEspecifico.Location = New System.Drawing.Point(10, 35)
        Me.rbtHorarioEspecifico.Name = "rbtHorarioEspecifico"
        Me.rbtHorarioEspecifico.Size = New System.Drawing.Size(247, 25)
        Me.rbtHorarioEspecifico.TabIndex = 0
        Me.rbtHorarioEspecifico.Text = "A partir de um horário específico de 2ª a 6ª"
        '
        'rbtPrimeiraHoraDisponivel
        '
        Me.rbtPrimeiraHoraDisponivel.Checked = True
        Me.rbtPrimeiraHoraDisponivel.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtPrimeiraHoraDisponivel.Location = New System.Drawing.Point(10, 10)
        Me.rbtPrimeiraHoraDisponivel.Name = "rbtPrimeiraHoraDisponivel"
        Me.rbtPrimeiraHoraDisponivel.Size = New System.Drawing.Size(193, 25)
        Me.rbtPrimeiraHoraDisponivel.TabIndex = 0
        Me.rbtPrimeiraHoraDisponivel.Text = "No primeiro momento possível"
        '
        'Label12
        '
        Me.Label12.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Label12.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Label12.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.Label12.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label12.Size = New System.Drawing.Size(881, 40)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Notificações diárias via correio eletrónico"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'MenuConfigTecnica
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.ckbDispEndPoints)
        Me.Controls.Add(Me.PAEndPoint)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Label12)
        Me.Size = New System.Drawing.Size(898, 964)
        Me.Text = "ConfigConectividade"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.dtpMinutos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpHoras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtPorta As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtPassword As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtLogin As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtServidor As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ckbSSL As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PAEndPoint As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblInstrucoes As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents LinkLabel1 As Gizmox.WebGUI.Forms.LinkLabel
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ckbDispEndPoints As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents btTestar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents rbtHorarioEspecifico As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtPrimeiraHoraDisponivel As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btGuardar2 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtpMinutos As Gizmox.WebGUI.Forms.NumericUpDown
    Friend WithEvents dtpHoras As Gizmox.WebGUI.Forms.NumericUpDown


End Class
