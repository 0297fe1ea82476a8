<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Header
    Inherits InovarMais.Core.Web.UserControlBase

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

    'OBSERVAÇÃO: o componente a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o seletor . NÃO o modifique
    'usando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PALogo = New Gizmox.WebGUI.Forms.Panel()
        Me.lblUtilizador = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbPerfil = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbAno = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.lblEscola = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btEditarUser = New Gizmox.WebGUI.Forms.Button()
        Me.btManual = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'PALogo
        '
        Me.PALogo.Location = New System.Drawing.Point(10, 10)
        Me.PALogo.Name = "PALogo"
        Me.PALogo.Size = New System.Drawing.Size(195, 47)
        Me.PALogo.TabIndex = 0
        '
        'lblUtilizador
        '
        Me.lblUtilizador.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblUtilizador.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lblUtilizador.ForeColor = System.Drawing.Color.White
        Me.lblUtilizador.Location = New System.Drawing.Point(476, 10)
        Me.lblUtilizador.Name = "lblUtilizador"
        Me.lblUtilizador.Size = New System.Drawing.Size(332, 21)
        Me.lblUtilizador.TabIndex = 2
        Me.lblUtilizador.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(739, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 21)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Ano Letivo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPerfil
        '
        Me.cmbPerfil.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cmbPerfil.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.cmbPerfil.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbPerfil.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cmbPerfil.FormattingEnabled = True
        Me.cmbPerfil.Location = New System.Drawing.Point(818, 10)
        Me.cmbPerfil.Name = "cmbPerfil"
        Me.cmbPerfil.Size = New System.Drawing.Size(138, 24)
        Me.cmbPerfil.TabIndex = 4
        '
        'cmbAno
        '
        Me.cmbAno.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cmbAno.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.DarkGray)
        Me.cmbAno.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbAno.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.cmbAno.FormattingEnabled = True
        Me.cmbAno.Location = New System.Drawing.Point(818, 38)
        Me.cmbAno.Name = "cmbAno"
        Me.cmbAno.Size = New System.Drawing.Size(138, 24)
        Me.cmbAno.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(10, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Plano Anual de Atividades"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEscola
        '
        Me.lblEscola.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lblEscola.ForeColor = System.Drawing.Color.White
        Me.lblEscola.Location = New System.Drawing.Point(10, 67)
        Me.lblEscola.Name = "lblEscola"
        Me.lblEscola.Size = New System.Drawing.Size(355, 20)
        Me.lblEscola.TabIndex = 6
        Me.lblEscola.Text = "Label3"
        Me.lblEscola.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btEditarUser
        '
        Me.btEditarUser.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btEditarUser.CustomTemplate = "btAvatar"
        Me.btEditarUser.Location = New System.Drawing.Point(961, 10)
        Me.btEditarUser.Name = "btEditarUser"
        Me.btEditarUser.Size = New System.Drawing.Size(25, 25)
        Me.btEditarUser.TabIndex = 7
        Me.btEditarUser.Text = "Button1"
        Me.ToolTip1.SetToolTip(Me.btEditarUser, "Dados do utilizador")
        '
        'btManual
        '
        Me.btManual.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btManual.CustomTemplate = "btManualBook"
        Me.btManual.Location = New System.Drawing.Point(961, 37)
        Me.btManual.Name = "btManual"
        Me.btManual.Size = New System.Drawing.Size(25, 25)
        Me.btManual.TabIndex = 7
        Me.btManual.Text = "Button1"
        Me.ToolTip1.SetToolTip(Me.btManual, "Manual/Guia do utilizador")
        '
        'Header
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.Controls.Add(Me.btManual)
        Me.Controls.Add(Me.btEditarUser)
        Me.Controls.Add(Me.lblEscola)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbAno)
        Me.Controls.Add(Me.cmbPerfil)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblUtilizador)
        Me.Controls.Add(Me.PALogo)
        Me.Size = New System.Drawing.Size(1000, 90)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PALogo As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblUtilizador As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbPerfil As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbAno As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblEscola As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btEditarUser As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btManual As Gizmox.WebGUI.Forms.Button
End Class
