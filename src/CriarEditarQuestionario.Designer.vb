Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CriarEditarQuestionario
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.btPreVisualizar = New Gizmox.WebGUI.Forms.Button()
    Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
    Me.ClientStorage1 = New Gizmox.WebGUI.Forms.Client.ClientStorage()
    Me.LV = New Gizmox.WebGUI.Forms.ListView()
    Me.colPergunta = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colTipoResposta = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colAtivo = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colObrigatorio = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colEdicaoPosAprovacao = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colOpcoes = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colEditar = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.colApagar = New Gizmox.WebGUI.Forms.ColumnHeader()
    Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
    Me.btConfigurar = New Gizmox.WebGUI.Forms.Button()
    Me.btLog = New Gizmox.WebGUI.Forms.Button()
    Me.btImpresso = New Gizmox.WebGUI.Forms.Button()
    Me.Label1 = New Gizmox.WebGUI.Forms.Label()
    Me.SuspendLayout()
    '
    'btPreVisualizar
    '
    Me.btPreVisualizar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.btPreVisualizar.CustomTemplate = "btFuncionalidade"
    Me.btPreVisualizar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btPreVisualizar.Location = New System.Drawing.Point(799, 10)
    Me.btPreVisualizar.Name = "btPreVisualizar"
    Me.btPreVisualizar.Size = New System.Drawing.Size(100, 23)
    Me.btPreVisualizar.TabIndex = 1
    Me.btPreVisualizar.Text = "Pré-visualizar"
    Me.ToolTip1.SetToolTip(Me.btPreVisualizar, "Ver aparência do formulário a preencher")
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
    Me.ToolTip1.SetToolTip(Me.btnAdicionar, "Adicionar pergunta simples ou dependente de uma já existente")
    '
    'ClientStorage1
    '
    Me.ClientStorage1.Description = ""
    Me.ClientStorage1.MajorVersion = CType(1, UShort)
    Me.ClientStorage1.MinorVersion = CType(0, UShort)
    '
    'LV
    '
    Me.LV.AllowDrop = true
    Me.LV.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.LV.BackColor = System.Drawing.Color.White
    Me.LV.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colPergunta, Me.colTipoResposta, Me.colAtivo, Me.colObrigatorio, Me.colEdicaoPosAprovacao, Me.colOpcoes, Me.colEditar, Me.colApagar})
    Me.LV.Cursor = Gizmox.WebGUI.Forms.Cursors.SizeAll
    Me.LV.DataMember = Nothing
    Me.LV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LV.FullRowSelect = true
    Me.LV.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.Nonclickable
    Me.LV.Location = New System.Drawing.Point(10, 43)
    Me.LV.Name = "LV"
    Me.LV.ShowItemToolTips = true
    Me.LV.Size = New System.Drawing.Size(889, 504)
    Me.LV.TabIndex = 4
    '
    'colPergunta
    '
    Me.colPergunta.Text = "Pergunta"
    Me.colPergunta.Width = 332
    '
    'colTipoResposta
    '
    Me.colTipoResposta.ContentAlign = Gizmox.WebGUI.Forms.ExtendedHorizontalAlignment.Left
    Me.colTipoResposta.Text = "Tipo de resposta"
    Me.colTipoResposta.Width = 100
    '
    'colAtivo
    '
    Me.colAtivo.Text = "Ativo"
    Me.colAtivo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
    Me.colAtivo.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
    Me.colAtivo.Width = 40
    '
    'colObrigatorio
    '
    Me.colObrigatorio.Text = "Obrig"
    Me.colObrigatorio.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
    Me.colObrigatorio.Width = 40
    '
    'colEdicaoPosAprovacao
    '
    Me.colEdicaoPosAprovacao.Text = "Editav"
    Me.colEdicaoPosAprovacao.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
    Me.colEdicaoPosAprovacao.Width = 40
    '
    'colOpcoes
    '
    Me.colOpcoes.Text = "Opções"
    Me.colOpcoes.Width = 262
    '
    'colEditar
    '
    Me.colEditar.Text = ""
    Me.colEditar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
    Me.colEditar.Width = 22
    '
    'colApagar
    '
    Me.colApagar.Text = ""
    Me.colApagar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
    Me.colApagar.Width = 22
    '
    'btConfigurar
    '
    Me.btConfigurar.CustomTemplate = "btFuncionalidade"
    Me.btConfigurar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btConfigurar.Location = New System.Drawing.Point(119, 10)
    Me.btConfigurar.Name = "btConfigurar"
    Me.btConfigurar.Size = New System.Drawing.Size(100, 23)
    Me.btConfigurar.TabIndex = 1
    Me.btConfigurar.Text = "Configurar"
    Me.ToolTip1.SetToolTip(Me.btConfigurar, "Definir abreviaturas e informação adicional para as perguntas")
    '
    'btLog
    '
    Me.btLog.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.btLog.CustomTemplate = "btHistorico"
    Me.btLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btLog.Location = New System.Drawing.Point(769, 10)
    Me.btLog.Name = "btLog"
    Me.btLog.Size = New System.Drawing.Size(23, 23)
    Me.btLog.TabIndex = 1
    Me.btLog.Text = "L"
    Me.ToolTip1.SetToolTip(Me.btLog, "Ver histórico de alterações")
    '
    'btImpresso
    '
    Me.btImpresso.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
    Me.btImpresso.CustomTemplate = "btPrint"
    Me.btImpresso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btImpresso.Location = New System.Drawing.Point(742, 10)
    Me.btImpresso.Name = "btImpresso"
    Me.btImpresso.Size = New System.Drawing.Size(23, 23)
    Me.btImpresso.TabIndex = 1
    Me.btImpresso.Text = "L"
    Me.ToolTip1.SetToolTip(Me.btImpresso, "Imprimir modelo em branco")
    '
    'Label1
    '
    Me.Label1.AutoSize = true
    Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(237, 20)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(38, 13)
    Me.Label1.TabIndex = 5
    Me.Label1.Text = "Selecione e arraste uma pergunta para a colocar noutra posição e reordenar o ques"& _ 
    "tionário."
    '
    'CriarEditarQuestionario
    '
    Me.Controls.Add(Me.btImpresso)
    Me.Controls.Add(Me.btLog)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btConfigurar)
    Me.Controls.Add(Me.btPreVisualizar)
    Me.Controls.Add(Me.LV)
    Me.Controls.Add(Me.btnAdicionar)
    Me.Size = New System.Drawing.Size(909, 557)
    Me.ResumeLayout(false)

End Sub
    Friend WithEvents DGVPerguntas As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents btPreVisualizar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGCPergunta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCTipoDeResposta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCAtivo As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGCOpcoes As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents DGCEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents ClientStorage1 As Gizmox.WebGUI.Forms.Client.ClientStorage
    Friend WithEvents LV As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents colPergunta As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colTipoResposta As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colAtivo As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colOpcoes As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colEditar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colApagar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents colObrigatorio As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents btConfigurar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents colEdicaoPosAprovacao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents btLog As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btImpresso As Gizmox.WebGUI.Forms.Button
End Class
