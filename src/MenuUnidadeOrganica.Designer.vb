<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuUnidadeOrganica
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNIF = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.txtEmail = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTelefone = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtFax = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.txtMorada = New Gizmox.WebGUI.Forms.TextBox()
        Me.txtNome = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.PADadosCabecalho = New Gizmox.WebGUI.Forms.Panel()
        Me.btApagarImagem = New Gizmox.WebGUI.Forms.Button()
        Me.btnEscolherImg = New Gizmox.WebGUI.Forms.Button()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.PictureBox1 = New Gizmox.WebGUI.Forms.PictureBox()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.PABtGuardar = New Gizmox.WebGUI.Forms.Panel()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.PADadosEscola = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel()
        Me.PADestaques = New Gizmox.WebGUI.Forms.Panel()
        Me.DirectorySearcher1 = New System.DirectoryServices.DirectorySearcher()
        Me.PictureBox2 = New Gizmox.WebGUI.Forms.PictureBox()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.btCarregarLogo = New Gizmox.WebGUI.Forms.Button()
        Me.btApagarLogo = New Gizmox.WebGUI.Forms.Button()
        Me.OpenFileDialog2 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.PADadosCabecalho.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PABtGuardar.SuspendLayout()
        Me.PADadosEscola.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNIF
        '
        Me.txtNIF.Location = New System.Drawing.Point(548, 86)
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(158, 20)
        Me.txtNIF.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(508, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "NIF"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(111, 60)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(869, 20)
        Me.txtEmail.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(6, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 17)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Correio eletrónico"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(6, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Telefone"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTelefone
        '
        Me.txtTelefone.Location = New System.Drawing.Point(111, 86)
        Me.txtTelefone.Name = "txtTelefone"
        Me.txtTelefone.Size = New System.Drawing.Size(158, 20)
        Me.txtTelefone.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(277, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Fax"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(323, 86)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(158, 20)
        Me.txtFax.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(6, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Morada"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMorada
        '
        Me.txtMorada.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtMorada.Location = New System.Drawing.Point(111, 34)
        Me.txtMorada.Name = "txtMorada"
        Me.txtMorada.Size = New System.Drawing.Size(869, 20)
        Me.txtMorada.TabIndex = 2
        '
        'txtNome
        '
        Me.txtNome.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtNome.Location = New System.Drawing.Point(111, 8)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(869, 20)
        Me.txtNome.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Nome"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(883, 0)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'PADadosCabecalho
        '
        Me.PADadosCabecalho.AutoScroll = True
        Me.PADadosCabecalho.Controls.Add(Me.btApagarImagem)
        Me.PADadosCabecalho.Controls.Add(Me.btnEscolherImg)
        Me.PADadosCabecalho.Controls.Add(Me.Label7)
        Me.PADadosCabecalho.Controls.Add(Me.PictureBox1)
        Me.PADadosCabecalho.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PADadosCabecalho.Location = New System.Drawing.Point(0, 225)
        Me.PADadosCabecalho.Name = "PADadosCabecalho"
        Me.PADadosCabecalho.Size = New System.Drawing.Size(983, 214)
        Me.PADadosCabecalho.TabIndex = 1
        '
        'btApagarImagem
        '
        Me.btApagarImagem.CustomTemplate = "btRemoverText"
        Me.btApagarImagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btApagarImagem.Location = New System.Drawing.Point(113, 3)
        Me.btApagarImagem.Name = "btApagarImagem"
        Me.btApagarImagem.Size = New System.Drawing.Size(100, 23)
        Me.btApagarImagem.TabIndex = 1
        Me.btApagarImagem.Text = "Apagar imagem"
        '
        'btnEscolherImg
        '
        Me.btnEscolherImg.CustomTemplate = "btFuncionalidade"
        Me.btnEscolherImg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEscolherImg.Location = New System.Drawing.Point(3, 3)
        Me.btnEscolherImg.Name = "btnEscolherImg"
        Me.btnEscolherImg.Size = New System.Drawing.Size(100, 23)
        Me.btnEscolherImg.TabIndex = 1
        Me.btnEscolherImg.Text = "Carregar imagem"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(10, 160)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(443, 42)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "As dimensões aconselhadas são 793px de largura por 124px de altura." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Os formatos sup" & _
    "ortados são *.png e *.jpeg."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.PictureBox1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.PictureBox1.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(0, 31)
        Me.PictureBox1.Margin = New Gizmox.WebGUI.Forms.Padding(5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(793, 124)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.MaxFileSize = 6000
        Me.OpenFileDialog1.Theme = ""
        '
        'PABtGuardar
        '
        Me.PABtGuardar.Controls.Add(Me.btnGuardar)
        Me.PABtGuardar.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PABtGuardar.Location = New System.Drawing.Point(0, 161)
        Me.PABtGuardar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 10, 0, 10)
        Me.PABtGuardar.Name = "PABtGuardar"
        Me.PABtGuardar.Size = New System.Drawing.Size(983, 23)
        Me.PABtGuardar.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label8.Size = New System.Drawing.Size(983, 40)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Dados identificativos"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'PADadosEscola
        '
        Me.PADadosEscola.Controls.Add(Me.txtNIF)
        Me.PADadosEscola.Controls.Add(Me.txtNome)
        Me.PADadosEscola.Controls.Add(Me.Label6)
        Me.PADadosEscola.Controls.Add(Me.Label1)
        Me.PADadosEscola.Controls.Add(Me.txtEmail)
        Me.PADadosEscola.Controls.Add(Me.txtMorada)
        Me.PADadosEscola.Controls.Add(Me.Label5)
        Me.PADadosEscola.Controls.Add(Me.Label2)
        Me.PADadosEscola.Controls.Add(Me.Label4)
        Me.PADadosEscola.Controls.Add(Me.txtFax)
        Me.PADadosEscola.Controls.Add(Me.txtTelefone)
        Me.PADadosEscola.Controls.Add(Me.Label3)
        Me.PADadosEscola.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PADadosEscola.Location = New System.Drawing.Point(0, 41)
        Me.PADadosEscola.Name = "PADadosEscola"
        Me.PADadosEscola.Size = New System.Drawing.Size(983, 120)
        Me.PADadosEscola.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Black
        Me.Panel4.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Panel4.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 224)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(983, 1)
        Me.Panel4.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(0, 184)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label9.Size = New System.Drawing.Size(983, 40)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Cabeçalho das impressões"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Panel5.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 40)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(983, 1)
        Me.Panel5.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 615)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label10.Size = New System.Drawing.Size(983, 40)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Destaques"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Panel6.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 655)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(983, 1)
        Me.Panel6.TabIndex = 6
        '
        'PADestaques
        '
        Me.PADestaques.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PADestaques.Location = New System.Drawing.Point(0, 656)
        Me.PADestaques.Name = "PADestaques"
        Me.PADestaques.Size = New System.Drawing.Size(983, 500)
        Me.PADestaques.TabIndex = 7
        '
        'DirectorySearcher1
        '
        Me.DirectorySearcher1.ClientTimeout = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerPageTimeLimit = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerTimeLimit = System.TimeSpan.Parse("-00:00:01")
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Zoom
        Me.PictureBox2.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.PictureBox2.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(2)
        Me.PictureBox2.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.PictureBox2.Location = New System.Drawing.Point(0, 5)
        Me.PictureBox2.Margin = New Gizmox.WebGUI.Forms.Padding(5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(148, 124)
        Me.PictureBox2.SizeMode = Gizmox.WebGUI.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(153, 33)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(390, 54)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "As dimensões aconselhadas são 340px de largura por 283px de altura." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Os format" & _
    "os suportados são *.png e *.jpeg."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(0, 439)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 5)
        Me.Label12.Size = New System.Drawing.Size(983, 40)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Logótipo para a capa dos relatórios"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 479)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(983, 1)
        Me.Panel1.TabIndex = 6
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btCarregarLogo)
        Me.Panel2.Controls.Add(Me.btApagarLogo)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 480)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(983, 135)
        Me.Panel2.TabIndex = 7
        '
        'btCarregarLogo
        '
        Me.btCarregarLogo.CustomTemplate = "btFuncionalidade"
        Me.btCarregarLogo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCarregarLogo.Location = New System.Drawing.Point(156, 5)
        Me.btCarregarLogo.Name = "btCarregarLogo"
        Me.btCarregarLogo.Size = New System.Drawing.Size(100, 23)
        Me.btCarregarLogo.TabIndex = 1
        Me.btCarregarLogo.Text = "Carregar imagem"
        '
        'btApagarLogo
        '
        Me.btApagarLogo.CustomTemplate = "btRemoverText"
        Me.btApagarLogo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btApagarLogo.Location = New System.Drawing.Point(266, 5)
        Me.btApagarLogo.Name = "btApagarLogo"
        Me.btApagarLogo.Size = New System.Drawing.Size(100, 23)
        Me.btApagarLogo.TabIndex = 1
        Me.btApagarLogo.Text = "Apagar imagem"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.Theme = ""
        '
        'MenuUnidadeOrganica
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.PADestaques)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.PADadosCabecalho)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.PABtGuardar)
        Me.Controls.Add(Me.PADadosEscola)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Label8)
        Me.Location = New System.Drawing.Point(0, -8)
        Me.Size = New System.Drawing.Size(983, 1185)
        Me.PADadosCabecalho.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PABtGuardar.ResumeLayout(False)
        Me.PADadosEscola.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtNome As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtEmail As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTelefone As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtFax As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtMorada As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents txtNIF As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents PADadosCabecalho As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PictureBox1 As Gizmox.WebGUI.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents btnEscolherImg As Gizmox.WebGUI.Forms.Button
    Friend WithEvents PABtGuardar As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PADadosEscola As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PADestaques As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btApagarImagem As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DirectorySearcher1 As System.DirectoryServices.DirectorySearcher
    Friend WithEvents PictureBox2 As Gizmox.WebGUI.Forms.PictureBox
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btCarregarLogo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btApagarLogo As Gizmox.WebGUI.Forms.Button
    Friend WithEvents OpenFileDialog2 As Gizmox.WebGUI.Forms.OpenFileDialog
End Class
