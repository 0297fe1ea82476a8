<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRedacaoAvaliacaoPAA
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
        Me.cmbSeccao = New Gizmox.WebGUI.Forms.ComboBox()
        Me.txtNomeArea = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.txtTexto = New Gizmox.WebGUI.Forms.TextBox()
        Me.btImprimir = New Gizmox.WebGUI.Forms.Button()
        Me.btCriarPlano = New Gizmox.WebGUI.Forms.Button()
        Me.btGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btComentar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbSeccao
        '
        Me.cmbSeccao.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeccao.FormattingEnabled = True
        Me.cmbSeccao.Location = New System.Drawing.Point(70, 12)
        Me.cmbSeccao.Name = "cmbSeccao"
        Me.cmbSeccao.Size = New System.Drawing.Size(203, 21)
        Me.cmbSeccao.TabIndex = 0
        '
        'txtNomeArea
        '
        Me.txtNomeArea.Enabled = False
        Me.txtNomeArea.Location = New System.Drawing.Point(521, 12)
        Me.txtNomeArea.Name = "txtNomeArea"
        Me.txtNomeArea.Size = New System.Drawing.Size(467, 20)
        Me.txtNomeArea.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Secção"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(345, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(163, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Nome a exibir na impressão" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Texto"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTexto
        '
        Me.txtTexto.Enabled = False
        Me.txtTexto.Location = New System.Drawing.Point(70, 36)
        Me.txtTexto.Multiline = True
        Me.txtTexto.Name = "txtTexto"
        Me.txtTexto.Size = New System.Drawing.Size(918, 300)
        Me.txtTexto.TabIndex = 2
        '
        'btImprimir
        '
        Me.btImprimir.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btImprimir.CustomTemplate = "btFuncionalidade"
        Me.btImprimir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btImprimir.Location = New System.Drawing.Point(888, 344)
        Me.btImprimir.Name = "btImprimir"
        Me.btImprimir.Size = New System.Drawing.Size(100, 23)
        Me.btImprimir.TabIndex = 1
        Me.btImprimir.Text = "Imprimir"
        '
        'btCriarPlano
        '
        Me.btCriarPlano.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btCriarPlano.CustomTemplate = "btFuncionalidade"
        Me.btCriarPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCriarPlano.Location = New System.Drawing.Point(782, 344)
        Me.btCriarPlano.Name = "btCriarPlano"
        Me.btCriarPlano.Size = New System.Drawing.Size(100, 23)
        Me.btCriarPlano.TabIndex = 1
        Me.btCriarPlano.Text = "Criar anexo PAA"
        '
        'btGuardar
        '
        Me.btGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGuardar.CustomTemplate = "btGuardarText"
        Me.btGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGuardar.Location = New System.Drawing.Point(676, 344)
        Me.btGuardar.Name = "btGuardar"
        Me.btGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btGuardar.TabIndex = 1
        Me.btGuardar.Text = "Guardar"
        '
        'btComentar
        '
        Me.btComentar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btComentar.CustomTemplate = "btFuncionalidade"
        Me.btComentar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btComentar.Location = New System.Drawing.Point(70, 344)
        Me.btComentar.Name = "btComentar"
        Me.btComentar.Size = New System.Drawing.Size(149, 23)
        Me.btComentar.TabIndex = 1
        Me.btComentar.Text = "Comentar estatística"
        Me.ToolTip1.SetToolTip(Me.btComentar, "Inserir comentários/observações a tabelas e gráficos")
        '
        'JRedacaoAvaliacaoPAA
        '
        Me.Controls.Add(Me.btComentar)
        Me.Controls.Add(Me.btGuardar)
        Me.Controls.Add(Me.btCriarPlano)
        Me.Controls.Add(Me.btImprimir)
        Me.Controls.Add(Me.txtTexto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNomeArea)
        Me.Controls.Add(Me.cmbSeccao)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(1000, 376)
        Me.Text = "Redação da avaliação do plano anual de atividades"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbSeccao As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents txtNomeArea As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents txtTexto As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents btImprimir As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btCriarPlano As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btComentar As Gizmox.WebGUI.Forms.Button
End Class
