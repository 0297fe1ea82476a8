<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigTextosImpressao2019
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtLogo = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtTitulo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtWarning = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.txt = New Gizmox.WebGUI.Forms.TextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.btGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.cmbMomento = New Gizmox.WebGUI.Forms.ComboBox()
        Me.PAWarning = New Gizmox.WebGUI.Forms.Panel()
        Me.lblWarning = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.dgtLegenda = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        Me.DG.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtLogo, Me.dgtTitulo, Me.dgtLegenda, Me.dgtWarning})
        Me.DG.Location = New System.Drawing.Point(9, 58)
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.Size = New System.Drawing.Size(551, 435)
        Me.DG.TabIndex = 0
        Me.DG.UseInternalPaging = False
        '
        'dgtLogo
        '
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = Nothing
        Me.dgtLogo.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtLogo.HeaderText = " "
        Me.dgtLogo.Name = "dgtLogo"
        Me.dgtLogo.ReadOnly = True
        Me.dgtLogo.Width = 25
        '
        'dgtTitulo
        '
        Me.dgtTitulo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtTitulo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtTitulo.HeaderText = "Título"
        Me.dgtTitulo.Name = "dgtTitulo"
        Me.dgtTitulo.ReadOnly = True
        '
        'dgtWarning
        '
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.dgtWarning.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtWarning.HeaderText = " "
        Me.dgtWarning.Name = "dgtWarning"
        Me.dgtWarning.ReadOnly = True
        Me.dgtWarning.ToolTipText = "Registo alterado"
        Me.dgtWarning.Width = 25
        '
        'txt
        '
        Me.txt.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txt.Location = New System.Drawing.Point(563, 84)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txt.Size = New System.Drawing.Size(425, 381)
        Me.txt.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Silver)
        Me.Label1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(563, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(425, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Texto a imprimir"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btGuardar
        '
        Me.btGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btGuardar.CustomTemplate = "btGuardarText"
        Me.btGuardar.Location = New System.Drawing.Point(888, 470)
        Me.btGuardar.Name = "btGuardar"
        Me.btGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btGuardar.TabIndex = 3
        Me.btGuardar.Text = "Guardar"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.cmbMomento)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(9, 35)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(979, 23)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'cmbMomento
        '
        Me.cmbMomento.FormattingEnabled = True
        Me.cmbMomento.Location = New System.Drawing.Point(0, 0)
        Me.cmbMomento.Name = "cmbMomento"
        Me.cmbMomento.Size = New System.Drawing.Size(197, 21)
        Me.cmbMomento.TabIndex = 0
        '
        'PAWarning
        '
        Me.PAWarning.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.PAWarning.Location = New System.Drawing.Point(563, 468)
        Me.PAWarning.Name = "PAWarning"
        Me.PAWarning.Size = New System.Drawing.Size(25, 25)
        Me.PAWarning.TabIndex = 5
        '
        'lblWarning
        '
        Me.lblWarning.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblWarning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Location = New System.Drawing.Point(595, 469)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(278, 25)
        Me.lblWarning.TabIndex = 6
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Os registos inseridos ficam em memória, podendo ser gravados apenas depois de com" & _
            "entar todos os itens pretendidos. Antes de fechar esta janela, contudo, as alter" & _
            "ações deverão ser guardadas."
        '
        'dgtLegenda
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = False
        Me.dgtLegenda.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtLegenda.HeaderText = "Comentário"
        Me.dgtLegenda.Name = "dgtLegenda"
        Me.dgtLegenda.ReadOnly = True
        Me.dgtLegenda.ToolTipText = "Dados estatísticos comentados"
        Me.dgtLegenda.Width = 80
        '
        'JConfigTextosImpressao2019
        '
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.PAWarning)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.btGuardar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(1000, 502)
        Me.Text = "Inserir comentários/observações a tabelas e gráficos"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtLogo As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtTitulo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtWarning As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents PAWarning As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblWarning As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbMomento As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dgtLegenda As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
End Class
