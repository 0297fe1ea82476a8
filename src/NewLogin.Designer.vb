<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewLogin
    Inherits Gizmox.WebGUI.Forms.Authentication.LogonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Forms Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Forms Designer
    'It can be modified using the Web Forms Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlGoogle = New Gizmox.WebGUI.Forms.Panel()
        Me.PAFooter = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Pnl_LoginDefault = New InovarDestaques.VisualizarLoginDefault()
        Me.Pnl_Destaques = New InovarDestaques.VisualizarDestaqueLogin()
        Me.btEntrar = New Gizmox.WebGUI.Forms.Button()
        Me.txtPassword = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblLicenca = New Gizmox.WebGUI.Forms.Label()
        Me.PALogoEscola = New Gizmox.WebGUI.Forms.PictureBox()
        Me.LblEscola = New Gizmox.WebGUI.Forms.Label()
        Me.PBLogoCalneVex = New Gizmox.WebGUI.Forms.PictureBox()
        Me.PBLogo = New Gizmox.WebGUI.Forms.PictureBox()
        Me.txtLogin = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.PALastLine = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PALogoEscola, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBLogoCalneVex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlGoogle
        '
        Me.pnlGoogle.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlGoogle.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.None
        Me.pnlGoogle.Location = New System.Drawing.Point(137, 236)
        Me.pnlGoogle.Name = "pnlGoogle"
        Me.pnlGoogle.Size = New System.Drawing.Size(64, 50)
        Me.pnlGoogle.TabIndex = 0
        '
        'PAFooter
        '
        Me.PAFooter.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.PAFooter.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Transparent)
        Me.PAFooter.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PAFooter.Location = New System.Drawing.Point(0, 380)
        Me.PAFooter.Name = "PAFooter"
        Me.PAFooter.Size = New System.Drawing.Size(1000, 170)
        Me.PAFooter.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.Panel1.Controls.Add(Me.Pnl_LoginDefault)
        Me.Panel1.Controls.Add(Me.Pnl_Destaques)
        Me.Panel1.Location = New System.Drawing.Point(165, 410)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 199)
        Me.Panel1.TabIndex = 8
        '
        'Pnl_LoginDefault
        '
        Me.Pnl_LoginDefault.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.Pnl_LoginDefault.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Pnl_LoginDefault.Location = New System.Drawing.Point(0, 0)
        Me.Pnl_LoginDefault.Name = "Pnl_LoginDefault"
        Me.Pnl_LoginDefault.Size = New System.Drawing.Size(788, 199)
        Me.Pnl_LoginDefault.TabIndex = 7
        '
        'Pnl_Destaques
        '
        Me.Pnl_Destaques.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.Pnl_Destaques.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Pnl_Destaques.Location = New System.Drawing.Point(0, 0)
        Me.Pnl_Destaques.Name = "Pnl_Destaques"
        Me.Pnl_Destaques.Size = New System.Drawing.Size(788, 199)
        Me.Pnl_Destaques.TabIndex = 7
        '
        'btEntrar
        '
        Me.btEntrar.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top
        Me.btEntrar.BackColor = System.Drawing.Color.White
        Me.btEntrar.CustomStyle = "F"
        Me.btEntrar.CustomTemplate = "already_styled"
        Me.btEntrar.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.btEntrar.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btEntrar.Location = New System.Drawing.Point(22, 238)
        Me.btEntrar.Name = "btEntrar"
        Me.btEntrar.Size = New System.Drawing.Size(105, 49)
        Me.btEntrar.TabIndex = 2
        Me.btEntrar.Text = " "
        '
        'txtPassword
        '
        Me.txtPassword.AllowDrag = False
        Me.txtPassword.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.None
        Me.txtPassword.CustomStyle = "Watermark"
        Me.txtPassword.Font = New System.Drawing.Font("Trebuchet MS", 15.75!)
        Me.txtPassword.ForeColor = System.Drawing.Color.Gray
        Me.txtPassword.Location = New System.Drawing.Point(22, 180)
        Me.txtPassword.Message = "Password"
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(383, 43)
        Me.txtPassword.TabIndex = 1
        '
        'Panel6
        '
        Me.Panel6.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Bottom
        Me.Panel6.Controls.Add(Me.pnlGoogle)
        Me.Panel6.Controls.Add(Me.lblLicenca)
        Me.Panel6.Controls.Add(Me.PALogoEscola)
        Me.Panel6.Controls.Add(Me.LblEscola)
        Me.Panel6.Controls.Add(Me.PBLogoCalneVex)
        Me.Panel6.Controls.Add(Me.PBLogo)
        Me.Panel6.Controls.Add(Me.btEntrar)
        Me.Panel6.Controls.Add(Me.txtPassword)
        Me.Panel6.Controls.Add(Me.txtLogin)
        Me.Panel6.Location = New System.Drawing.Point(165, 9)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(788, 401)
        Me.Panel6.TabIndex = 0
        '
        'lblLicenca
        '
        Me.lblLicenca.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lblLicenca.ForeColor = System.Drawing.Color.DarkGray
        Me.lblLicenca.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblLicenca.Location = New System.Drawing.Point(19, 52)
        Me.lblLicenca.Name = "lblLicenca"
        Me.lblLicenca.Size = New System.Drawing.Size(417, 17)
        Me.lblLicenca.TabIndex = 8
        Me.lblLicenca.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PALogoEscola
        '
        Me.PALogoEscola.Location = New System.Drawing.Point(489, 0)
        Me.PALogoEscola.Name = "PALogoEscola"
        Me.PALogoEscola.Size = New System.Drawing.Size(220, 100)
        Me.PALogoEscola.TabIndex = 9
        Me.PALogoEscola.TabStop = False
        '
        'LblEscola
        '
        Me.LblEscola.Font = New System.Drawing.Font("Trebuchet MS", 11.25!, System.Drawing.FontStyle.Bold)
        Me.LblEscola.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.LblEscola.Location = New System.Drawing.Point(22, 69)
        Me.LblEscola.Name = "LblEscola"
        Me.LblEscola.Size = New System.Drawing.Size(467, 46)
        Me.LblEscola.TabIndex = 8
        Me.LblEscola.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PBLogoCalneVex
        '
        Me.PBLogoCalneVex.BackColor = System.Drawing.Color.Transparent
        Me.PBLogoCalneVex.Location = New System.Drawing.Point(22, 0)
        Me.PBLogoCalneVex.Name = "PBLogoCalneVex"
        Me.PBLogoCalneVex.Size = New System.Drawing.Size(204, 58)
        Me.PBLogoCalneVex.TabIndex = 7
        Me.PBLogoCalneVex.TabStop = False
        '
        'PBLogo
        '
        Me.PBLogo.BackColor = System.Drawing.Color.Transparent
        Me.PBLogo.Location = New System.Drawing.Point(489, 232)
        Me.PBLogo.Name = "PBLogo"
        Me.PBLogo.Size = New System.Drawing.Size(299, 170)
        Me.PBLogo.TabIndex = 6
        Me.PBLogo.TabStop = False
        '
        'txtLogin
        '
        Me.txtLogin.AllowDrag = False
        Me.txtLogin.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.None
        Me.txtLogin.BackColor = System.Drawing.Color.Transparent
        Me.txtLogin.CustomStyle = "Watermark"
        Me.txtLogin.Font = New System.Drawing.Font("Trebuchet MS", 15.75!)
        Me.txtLogin.ForeColor = System.Drawing.Color.Gray
        Me.txtLogin.Location = New System.Drawing.Point(22, 118)
        Me.txtLogin.Message = "Login"
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.Size = New System.Drawing.Size(383, 43)
        Me.txtLogin.TabIndex = 0
        '
        'PALastLine
        '
        Me.PALastLine.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(106, Byte), Integer), CType(CType(89, Byte), Integer))
        Me.PALastLine.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PALastLine.Location = New System.Drawing.Point(0, 580)
        Me.PALastLine.Name = "PALastLine"
        Me.PALastLine.Size = New System.Drawing.Size(1000, 31)
        Me.PALastLine.TabIndex = 1
        '
        'NewLogin
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.PAFooter)
        Me.Controls.Add(Me.PALastLine)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.FormStyle = Gizmox.WebGUI.Forms.FormStyle.MDIChild
        Me.Size = New System.Drawing.Size(1000, 610)
        Me.Text = "I9 PAA  |  Login"
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        CType(Me.PALogoEscola, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBLogoCalneVex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PAFooter As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btEntrar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtPassword As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PBLogo As Gizmox.WebGUI.Forms.PictureBox
    Friend WithEvents PBLogoCalneVex As Gizmox.WebGUI.Forms.PictureBox
    Friend WithEvents LblEscola As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtLogin As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents PALogoEscola As Gizmox.WebGUI.Forms.PictureBox
    Friend WithEvents Pnl_LoginDefault As InovarDestaques.VisualizarLoginDefault
    Friend WithEvents Pnl_Destaques As InovarDestaques.VisualizarDestaqueLogin
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PALastLine As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblLicenca As Gizmox.WebGUI.Forms.Label
    Private WithEvents pnlGoogle As Gizmox.WebGUI.Forms.Panel
End Class
