<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuAnalisePublicacoes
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.Flow = New Gizmox.WebGUI.Forms.Panel()
        Me.PA = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtDocumento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDescricao = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtData = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Flow.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Flow
        '
        Me.Flow.AutoScroll = true
        Me.Flow.Controls.Add(Me.PA)
        Me.Flow.Controls.Add(Me.Panel1)
        Me.Flow.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Flow.Location = New System.Drawing.Point(0, 0)
        Me.Flow.Name = "Flow"
        Me.Flow.Size = New System.Drawing.Size(1000, 600)
        Me.Flow.TabIndex = 0
        '
        'PA
        '
        Me.PA.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PA.Location = New System.Drawing.Point(0, 163)
        Me.PA.Name = "PA"
        Me.PA.Size = New System.Drawing.Size(1000, 437)
        Me.PA.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DG)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 163)
        Me.Panel1.TabIndex = 2
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtDocumento, Me.dgtDescricao, Me.dgtData, Me.dgtScroll})
        Me.DG.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.DG.Location = New System.Drawing.Point(0, 20)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(1000, 143)
        Me.DG.TabIndex = 2
        '
        'dgtDocumento
        '
        Me.dgtDocumento.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtDocumento.HeaderText = "Documento"
        Me.dgtDocumento.Name = "dgtDocumento"
        Me.dgtDocumento.ReadOnly = true
        Me.dgtDocumento.Width = 200
        '
        'dgtDescricao
        '
        Me.dgtDescricao.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtDescricao.HeaderText = "Descrição"
        Me.dgtDescricao.Name = "dgtDescricao"
        Me.dgtDescricao.ReadOnly = true
        Me.dgtDescricao.Width = 467
        '
        'dgtData
        '
        Me.dgtData.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtData.HeaderText = "Data da disponibilização"
        Me.dgtData.Name = "dgtData"
        Me.dgtData.ReadOnly = true
        Me.dgtData.Width = 150
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtScroll.HeaderText = " "
        Me.dgtScroll.Name = "dgtScroll"
        Me.dgtScroll.Width = 20
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1000, 20)
        Me.Panel2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(485, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Faça duplo clique em cima da linha pretendida para descarregar o respetivo fichei"& _ 
    "ro."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MenuAnalisePublicacoes
        '
        Me.Controls.Add(Me.Flow)
        Me.CustomTemplate = "pnlBackGround"
        Me.Size = New System.Drawing.Size(1000, 600)
        Me.Flow.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel2.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Flow As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PA As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtDocumento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDescricao As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtData As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

End Class
