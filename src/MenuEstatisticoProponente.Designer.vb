<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuEstatisticoProponente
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.btnConfigurarColunas = New Gizmox.WebGUI.Forms.Button()
        Me.btExcel = New Gizmox.WebGUI.Forms.Button()
        Me.lblTotal = New Gizmox.WebGUI.Forms.Label()
        Me.FlowBts = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btImpressoes = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
                    Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle1.Padding = New Gizmox.WebGUI.Forms.Padding(2, 2, 0, 0)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.ColumnHeadersHeight = 60
        Me.DG.CustomTemplate = "Proposta"
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = Gizmox.WebGUI.Forms.DataGridViewTriState.[True]
        Me.DG.DefaultCellStyle = DataGridViewCellStyle2
        Me.DG.Location = New System.Drawing.Point(0, 0)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersVisible = False
        Me.DG.ShowColumnChooser = True
        Me.DG.Size = New System.Drawing.Size(1000, 551)
        Me.DG.TabIndex = 0
        '
        'btnConfigurarColunas
        '
        Me.btnConfigurarColunas.Anchor = CType(Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnConfigurarColunas.BackColor = System.Drawing.Color.White
        Me.btnConfigurarColunas.CustomTemplate = "btSetings"
        Me.btnConfigurarColunas.Location = New System.Drawing.Point(977, 0)
        Me.btnConfigurarColunas.Name = "btnConfigurarColunas"
        Me.btnConfigurarColunas.Size = New System.Drawing.Size(23, 23)
        Me.btnConfigurarColunas.TabIndex = 1
        Me.btnConfigurarColunas.Text = "C"
        '
        'btExcel
        '
        Me.btExcel.Anchor = CType(Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btExcel.CustomTemplate = "btFuncionalidade"
        Me.btExcel.Location = New System.Drawing.Point(0, 556)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(100, 23)
        Me.btExcel.TabIndex = 1
        Me.btExcel.Text = "Exportar"
        '
        'lblTotal
        '
        Me.lblTotal.Anchor = CType(Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotal.Location = New System.Drawing.Point(771, 577)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(224, 23)
        Me.lblTotal.TabIndex = 2
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlowBts
        '
        Me.FlowBts.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.FlowBts.Location = New System.Drawing.Point(0, 0)
        Me.FlowBts.Margin = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.FlowBts.Name = "FlowBts"
        Me.FlowBts.Size = New System.Drawing.Size(1000, 21)
        Me.FlowBts.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btImpressoes)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnConfigurarColunas)
        Me.Panel1.Controls.Add(Me.btExcel)
        Me.Panel1.Controls.Add(Me.DG)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 21)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 579)
        Me.Panel1.TabIndex = 4
        '
        'btImpressoes
        '
        Me.btImpressoes.Anchor = CType(Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btImpressoes.CustomTemplate = "btFuncionalidade"
        Me.btImpressoes.Location = New System.Drawing.Point(106, 556)
        Me.btImpressoes.Name = "btImpressoes"
        Me.btImpressoes.Size = New System.Drawing.Size(100, 23)
        Me.btImpressoes.TabIndex = 1
        Me.btImpressoes.Text = "Impressões"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(216, 561)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Para ajustar a altura de uma linha, clique e arraste no início da tabela a separa" &
    "ção entre linhas"
        '
        'MenuEstatisticoProponente
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.FlowBts)
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.Text = "Menu Analise"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents btnConfigurarColunas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblTotal As Gizmox.WebGUI.Forms.Label
    Friend WithEvents FlowBts As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btImpressoes As Gizmox.WebGUI.Forms.Button
End Class
