<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JGerirAnosLetivos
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
        Dim DataGridViewCellStyle27 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DGVAnoLetivo = New Gizmox.WebGUI.Forms.DataGridView()
        Me.DGCAnoLetivoTexto = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.funCriaPlano = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.funRecuperar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.DataGridViewTextBoxColumn1 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.lblWarning = New Gizmox.WebGUI.Forms.Label()
        CType(Me.DGVAnoLetivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGVAnoLetivo
        '
        Me.DGVAnoLetivo.AllowUserToAddRows = False
        Me.DGVAnoLetivo.AllowUserToDeleteRows = False
        Me.DGVAnoLetivo.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.DGCAnoLetivoTexto, Me.funCriaPlano, Me.funRecuperar, Me.DataGridViewTextBoxColumn1})
        Me.DGVAnoLetivo.Location = New System.Drawing.Point(10, 43)
        Me.DGVAnoLetivo.Name = "DGVAnoLetivo"
        Me.DGVAnoLetivo.RowHeadersVisible = False
        Me.DGVAnoLetivo.Size = New System.Drawing.Size(377, 300)
        Me.DGVAnoLetivo.TabIndex = 0
        '
        'DGCAnoLetivoTexto
        '
        Me.DGCAnoLetivoTexto.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGCAnoLetivoTexto.DefaultCellStyle = DataGridViewCellStyle27
        Me.DGCAnoLetivoTexto.HeaderText = "Ano letivo do plano"
        Me.DGCAnoLetivoTexto.Name = "DGCAnoLetivoTexto"
        Me.DGCAnoLetivoTexto.ReadOnly = True
        '
        'funCriaPlano
        '
        DataGridViewCellStyle28.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.NullValue = False
        Me.funCriaPlano.DefaultCellStyle = DataGridViewCellStyle28
        Me.funCriaPlano.HeaderText = "Criar"
        Me.funCriaPlano.Name = "funCriaPlano"
        Me.funCriaPlano.Width = 50
        '
        'funRecuperar
        '
        DataGridViewCellStyle29.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.NullValue = Nothing
        Me.funRecuperar.DefaultCellStyle = DataGridViewCellStyle29
        Me.funRecuperar.HeaderText = "Recuperar"
        Me.funRecuperar.Name = "funRecuperar"
        Me.funRecuperar.ToolTipText = "Recuperar informação do plano anterior"
        Me.funRecuperar.Width = 80
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle30
        Me.DataGridViewTextBoxColumn1.HeaderText = " "
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 20
        '
        'btnAdicionar
        '
        Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionar.Location = New System.Drawing.Point(10, 10)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(100, 23)
        Me.btnAdicionar.TabIndex = 1
        Me.btnAdicionar.Text = "Adicionar"
        '
        'lblWarning
        '
        Me.lblWarning.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblWarning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.Location = New System.Drawing.Point(169, 5)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(218, 34)
        Me.lblWarning.TabIndex = 2
        Me.lblWarning.Text = "Os anos letivos terão que ser criados no programa InovarAlunos."
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWarning.Visible = False
        '
        'JGerirAnosLetivos
        '
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.btnAdicionar)
        Me.Controls.Add(Me.DGVAnoLetivo)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(397, 352)
        Me.Text = "Gestão de planos"
        CType(Me.DGVAnoLetivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGVAnoLetivo As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents DGCAnoLetivoTexto As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents funRecuperar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents funCriaPlano As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents lblWarning As Gizmox.WebGUI.Forms.Label
End Class
