<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JPreencherQuestionario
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
        Me.pnlWrap = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.pnlPorpostoPor = New Gizmox.WebGUI.Forms.Panel()
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.cmbUtilizador = New Gizmox.WebGUI.Forms.ComboBox()
        Me.pnlBotoes = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.BtnAvaliar = New Gizmox.WebGUI.Forms.Button()
        Me.btnGuardarDois = New Gizmox.WebGUI.Forms.Button()
        Me.BtnSubmeter = New Gizmox.WebGUI.Forms.Button()
        Me.btImagem = New Gizmox.WebGUI.Forms.Button()
        Me.btViewImg = New Gizmox.WebGUI.Forms.Button()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btnAnexos = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.btTooltip = New Gizmox.WebGUI.Forms.Panel()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.PANotificacao = New Gizmox.WebGUI.Forms.Panel()
        Me.lblAviso = New Gizmox.WebGUI.Forms.Label()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.ExtendedToolTip1 = New Gizmox.WebGUI.Forms.ExtendedToolTip()
        Dim Label3 As Gizmox.WebGUI.Forms.Label = New Gizmox.WebGUI.Forms.Label()
        Me.pnlWrap.SuspendLayout()
        Me.pnlPorpostoPor.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.pnlBotoes.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PANotificacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Label3.Location = New System.Drawing.Point(5, 5)
        Label3.Margin = New Gizmox.WebGUI.Forms.Padding(5, 5, 5, 0)
        Label3.Name = "lblLegenda"
        Label3.Size = New System.Drawing.Size(300, 21)
        Label3.TabIndex = 0
        Label3.Text = "Proponente:"
        Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlWrap
        '
        Me.pnlWrap.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.pnlWrap.AutoScroll = True
        Me.pnlWrap.BackColor = System.Drawing.Color.Transparent
        Me.pnlWrap.Controls.Add(Me.pnlPorpostoPor)
        Me.pnlWrap.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.pnlWrap.Location = New System.Drawing.Point(0, 0)
        Me.pnlWrap.Name = "pnlWrap"
        Me.pnlWrap.Size = New System.Drawing.Size(947, 508)
        Me.pnlWrap.TabIndex = 0
        '
        'pnlPorpostoPor
        '
        Me.pnlPorpostoPor.Controls.Add(Me.FlowLayoutPanel1)
        Me.pnlPorpostoPor.DockPadding.Top = 2
        Me.pnlPorpostoPor.Location = New System.Drawing.Point(0, 0)
        Me.pnlPorpostoPor.Name = "pnlPorpostoPor"
        Me.pnlPorpostoPor.Padding = New Gizmox.WebGUI.Forms.Padding(0, 2, 0, 0)
        Me.pnlPorpostoPor.Size = New System.Drawing.Size(947, 30)
        Me.pnlPorpostoPor.TabIndex = 0
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Label3)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbUtilizador)
        Me.FlowLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(947, 28)
        Me.FlowLayoutPanel1.TabIndex = 6
        '
        'cmbUtilizador
        '
        Me.cmbUtilizador.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizador.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cmbUtilizador.FormattingEnabled = True
        Me.cmbUtilizador.Location = New System.Drawing.Point(310, 5)
        Me.cmbUtilizador.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.cmbUtilizador.Name = "cmbUtilizador"
        Me.cmbUtilizador.Size = New System.Drawing.Size(637, 24)
        Me.cmbUtilizador.TabIndex = 1
        '
        'pnlBotoes
        '
        Me.pnlBotoes.Controls.Add(Me.BtnAvaliar)
        Me.pnlBotoes.Controls.Add(Me.btnGuardarDois)
        Me.pnlBotoes.Controls.Add(Me.BtnSubmeter)
        Me.pnlBotoes.Controls.Add(Me.btImagem)
        Me.pnlBotoes.Controls.Add(Me.btViewImg)
        Me.pnlBotoes.Controls.Add(Me.btnGuardar)
        Me.pnlBotoes.Controls.Add(Me.btnAnexos)
        Me.pnlBotoes.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.pnlBotoes.FlowDirection = Gizmox.WebGUI.Forms.FlowDirection.RightToLeft
        Me.pnlBotoes.Location = New System.Drawing.Point(0, 526)
        Me.pnlBotoes.Name = "pnlBotoes"
        Me.pnlBotoes.Size = New System.Drawing.Size(947, 34)
        Me.pnlBotoes.TabIndex = 1
        '
        'BtnAvaliar
        '
        Me.BtnAvaliar.CustomTemplate = "btGuardarText"
        Me.BtnAvaliar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAvaliar.Location = New System.Drawing.Point(837, 6)
        Me.BtnAvaliar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 10, 0)
        Me.BtnAvaliar.Name = "BtnAvaliar"
        Me.BtnAvaliar.Size = New System.Drawing.Size(100, 23)
        Me.BtnAvaliar.TabIndex = 1
        Me.BtnAvaliar.Text = "Avaliar"
        '
        'btnGuardarDois
        '
        Me.btnGuardarDois.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.btnGuardarDois.CustomTemplate = "btGuardarText"
        Me.btnGuardarDois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardarDois.Location = New System.Drawing.Point(647, 6)
        Me.btnGuardarDois.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 90, 0)
        Me.btnGuardarDois.Name = "btnGuardarDois"
        Me.btnGuardarDois.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardarDois.TabIndex = 1
        Me.btnGuardarDois.Text = "Guardar"
        Me.ToolTip1.SetToolTip(Me.btnGuardarDois, "Guardar os dados introduzidos, sem submeter avaliação")
        Me.ExtendedToolTip1.SetToolTip(Me.btnGuardarDois, "Guardar os dados introduzidos, sem submeter avaliação")
        '
        'BtnSubmeter
        '
        Me.BtnSubmeter.CustomTemplate = "btGuardarText"
        Me.BtnSubmeter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnSubmeter.Location = New System.Drawing.Point(541, 6)
        Me.BtnSubmeter.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 6, 0)
        Me.BtnSubmeter.Name = "BtnSubmeter"
        Me.BtnSubmeter.Size = New System.Drawing.Size(100, 23)
        Me.BtnSubmeter.TabIndex = 1
        Me.BtnSubmeter.Text = "Submeter"
        '
        'btImagem
        '
        Me.btImagem.BackColor = System.Drawing.Color.Gold
        Me.btImagem.CustomTemplate = "btImagemText"
        Me.btImagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btImagem.Location = New System.Drawing.Point(431, 6)
        Me.btImagem.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 10, 0)
        Me.btImagem.Name = "btImagem"
        Me.btImagem.Size = New System.Drawing.Size(100, 23)
        Me.btImagem.TabIndex = 1
        Me.btImagem.Text = "Inserir imagem"
        '
        'btViewImg
        '
        Me.btViewImg.BackColor = System.Drawing.Color.Gold
        Me.btViewImg.CustomTemplate = "btFoto"
        Me.btViewImg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btViewImg.Location = New System.Drawing.Point(408, 6)
        Me.btViewImg.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 0, 0)
        Me.btViewImg.Name = "btViewImg"
        Me.btViewImg.Size = New System.Drawing.Size(23, 23)
        Me.btViewImg.TabIndex = 1
        Me.btViewImg.Text = "Inserir imagem"
        Me.ToolTip1.SetToolTip(Me.btViewImg, "Visualizar imagem")
        Me.ExtendedToolTip1.SetToolTip(Me.btViewImg, "Visualizar imagem")
        '
        'btnGuardar
        '
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(208, 6)
        Me.btnGuardar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 100, 0)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        Me.ToolTip1.SetToolTip(Me.btnGuardar, "Guardar os dados introduzidos, sem submeter proposta")
        Me.ExtendedToolTip1.SetToolTip(Me.btnGuardar, "Guardar os dados introduzidos, sem submeter proposta")
        '
        'btnAnexos
        '
        Me.btnAnexos.CustomTemplate = "btFuncionalidade"
        Me.btnAnexos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnexos.Location = New System.Drawing.Point(102, 6)
        Me.btnAnexos.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 6, 0)
        Me.btnAnexos.Name = "btnAnexos"
        Me.btnAnexos.Size = New System.Drawing.Size(100, 23)
        Me.btnAnexos.TabIndex = 1
        Me.btnAnexos.Text = "Anexos"
        Me.ToolTip1.SetToolTip(Me.btnAnexos, "Juntar ficheiros à proposta ou consultá-los")
        Me.ExtendedToolTip1.SetToolTip(Me.btnAnexos, "Juntar ficheiros à proposta ou consultá-los")
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btTooltip)
        Me.Panel1.Location = New System.Drawing.Point(0, 534)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(395, 30)
        Me.Panel1.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(239, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "* Pergunta obrigatória"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(116, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(24, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Pergunta com informação adicional"
        '
        'btTooltip
        '
        Me.btTooltip.CustomTemplate = "pnlHelp"
        Me.btTooltip.Location = New System.Drawing.Point(4, 8)
        Me.btTooltip.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.btTooltip.Name = "btTooltip"
        Me.btTooltip.Size = New System.Drawing.Size(15, 15)
        Me.btTooltip.TabIndex = 7
        '
        'PANotificacao
        '
        Me.PANotificacao.Controls.Add(Me.lblAviso)
        Me.PANotificacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.PANotificacao.Location = New System.Drawing.Point(0, 508)
        Me.PANotificacao.Name = "PANotificacao"
        Me.PANotificacao.Size = New System.Drawing.Size(947, 22)
        Me.PANotificacao.TabIndex = 3
        '
        'lblAviso
        '
        Me.lblAviso.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblAviso.ForeColor = System.Drawing.Color.Firebrick
        Me.lblAviso.Location = New System.Drawing.Point(0, 0)
        Me.lblAviso.Margin = New Gizmox.WebGUI.Forms.Padding(50, 0, 0, 0)
        Me.lblAviso.Name = "lblAviso"
        Me.lblAviso.Size = New System.Drawing.Size(947, 22)
        Me.lblAviso.TabIndex = 0
        Me.lblAviso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Image Files(*.JPG;*.PNG)|*.JPG;*.PNG"
        Me.OpenFileDialog1.Theme = ""
        Me.OpenFileDialog1.Title = "Imagem ilustrativa"
        '
        'JPreencherQuestionario
        '
        Me.Controls.Add(Me.PANotificacao)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlWrap)
        Me.Controls.Add(Me.pnlBotoes)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(947, 564)
        Me.Text = " Proposta"
        Me.pnlWrap.ResumeLayout(False)
        Me.pnlPorpostoPor.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.pnlBotoes.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PANotificacao.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlWrap As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents pnlBotoes As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtnSubmeter As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnAnexos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents BtnAvaliar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnGuardarDois As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btTooltip As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents PANotificacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAviso As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btImagem As Gizmox.WebGUI.Forms.Button
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents btViewImg As Gizmox.WebGUI.Forms.Button
    Friend WithEvents pnlPorpostoPor As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents cmbUtilizador As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents ExtendedToolTip1 As Gizmox.WebGUI.Forms.ExtendedToolTip
End Class
