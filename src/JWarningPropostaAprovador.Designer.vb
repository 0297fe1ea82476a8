<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JWarningPropostaAprovador
    Inherits InovarMais.Core.Web.FormBase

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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtividade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublico = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAlunos = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDatas = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.txtTurmas = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.txtAlunos = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.btAprovar = New Gizmox.WebGUI.Forms.Button()
        Me.DGPropostas = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtividadeP = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublicoP = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurmasP = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAlunosP = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDatasP = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtScrollP = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.txtAlunosP = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.txtTurmasP = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.btPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.btPesquisaP = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGPropostas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtividade, Me.dgtPublico, Me.dgtTurma, Me.dgtAlunos, Me.dgtDatas, Me.dgtScroll})
        Me.DG.Location = New System.Drawing.Point(9, 30)
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.Size = New System.Drawing.Size(782, 166)
        Me.DG.TabIndex = 0
        '
        'dgtAtividade
        '
        Me.dgtAtividade.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtAtividade.HeaderText = "Nome"
        Me.dgtAtividade.Name = "dgtAtividade"
        Me.dgtAtividade.ReadOnly = True
        '
        'dgtPublico
        '
        Me.dgtPublico.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtPublico.HeaderText = "Público-alvo"
        Me.dgtPublico.Name = "dgtPublico"
        Me.dgtPublico.ReadOnly = True
        '
        'dgtTurma
        '
        Me.dgtTurma.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtTurma.HeaderText = "Turmas"
        Me.dgtTurma.Name = "dgtTurma"
        Me.dgtTurma.ReadOnly = True
        '
        'dgtAlunos
        '
        Me.dgtAlunos.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtAlunos.HeaderText = "Alunos"
        Me.dgtAlunos.Name = "dgtAlunos"
        Me.dgtAlunos.ReadOnly = True
        '
        'dgtDatas
        '
        Me.dgtDatas.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDatas.HeaderText = "Datas"
        Me.dgtDatas.Name = "dgtDatas"
        Me.dgtDatas.ReadOnly = True
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtScroll.HeaderText = " "
        Me.dgtScroll.Name = "dgtScroll"
        Me.dgtScroll.ReadOnly = True
        Me.dgtScroll.Width = 18
        '
        'txtTurmas
        '
        Me.txtTurmas.CustomStyle = "Watermark"
        Me.txtTurmas.Location = New System.Drawing.Point(381, 6)
        Me.txtTurmas.Message = "<Pesquisar turmas>"
        Me.txtTurmas.Name = "txtTurmas"
        Me.txtTurmas.Size = New System.Drawing.Size(100, 20)
        Me.txtTurmas.TabIndex = 1
        '
        'txtAlunos
        '
        Me.txtAlunos.CustomStyle = "Watermark"
        Me.txtAlunos.Location = New System.Drawing.Point(555, 6)
        Me.txtAlunos.Message = "<Pesquisar alunos>"
        Me.txtAlunos.Name = "txtAlunos"
        Me.txtAlunos.Size = New System.Drawing.Size(100, 20)
        Me.txtAlunos.TabIndex = 1
        '
        'btAprovar
        '
        Me.btAprovar.CustomTemplate = "btFuncionalidade"
        Me.btAprovar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAprovar.Location = New System.Drawing.Point(691, 403)
        Me.btAprovar.Name = "btAprovar"
        Me.btAprovar.Size = New System.Drawing.Size(100, 23)
        Me.btAprovar.TabIndex = 1
        Me.btAprovar.Text = "Aprovar"
        '
        'DGPropostas
        '
        Me.DGPropostas.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtividadeP, Me.dgtPublicoP, Me.dgtTurmasP, Me.dgtAlunosP, Me.dgtDatasP, Me.dgtScrollP})
        Me.DGPropostas.Location = New System.Drawing.Point(9, 232)
        Me.DGPropostas.Name = "DGPropostas"
        Me.DGPropostas.ReadOnly = True
        Me.DGPropostas.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DGPropostas.Size = New System.Drawing.Size(782, 166)
        Me.DGPropostas.TabIndex = 0
        '
        'dgtAtividadeP
        '
        Me.dgtAtividadeP.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtAtividadeP.HeaderText = "Nome"
        Me.dgtAtividadeP.Name = "dgtAtividadeP"
        Me.dgtAtividadeP.ReadOnly = True
        '
        'dgtPublicoP
        '
        Me.dgtPublicoP.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgtPublicoP.HeaderText = "Público-alvo"
        Me.dgtPublicoP.Name = "dgtPublicoP"
        Me.dgtPublicoP.ReadOnly = True
        '
        'dgtTurmasP
        '
        Me.dgtTurmasP.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgtTurmasP.HeaderText = "Turmas"
        Me.dgtTurmasP.Name = "dgtTurmasP"
        Me.dgtTurmasP.ReadOnly = True
        '
        'dgtAlunosP
        '
        Me.dgtAlunosP.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgtAlunosP.HeaderText = "Alunos"
        Me.dgtAlunosP.Name = "dgtAlunosP"
        Me.dgtAlunosP.ReadOnly = True
        '
        'dgtDatasP
        '
        Me.dgtDatasP.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgtDatasP.HeaderText = "Datas"
        Me.dgtDatasP.Name = "dgtDatasP"
        Me.dgtDatasP.ReadOnly = True
        '
        'dgtScrollP
        '
        Me.dgtScrollP.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgtScrollP.HeaderText = " "
        Me.dgtScrollP.Name = "dgtScrollP"
        Me.dgtScrollP.ReadOnly = True
        Me.dgtScrollP.Width = 18
        '
        'txtAlunosP
        '
        Me.txtAlunosP.CustomStyle = "Watermark"
        Me.txtAlunosP.Location = New System.Drawing.Point(555, 204)
        Me.txtAlunosP.Message = "<Pesquisar alunos>"
        Me.txtAlunosP.Name = "txtAlunosP"
        Me.txtAlunosP.Size = New System.Drawing.Size(100, 20)
        Me.txtAlunosP.TabIndex = 1
        '
        'txtTurmasP
        '
        Me.txtTurmasP.CustomStyle = "Watermark"
        Me.txtTurmasP.Location = New System.Drawing.Point(381, 204)
        Me.txtTurmasP.Message = "<Pesquisar turmas>"
        Me.txtTurmasP.Name = "txtTurmasP"
        Me.txtTurmasP.Size = New System.Drawing.Size(100, 20)
        Me.txtTurmasP.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(364, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Atividades"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 206)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(364, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Propostas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btPesquisa
        '
        Me.btPesquisa.CustomTemplate = "btSearch"
        Me.btPesquisa.Location = New System.Drawing.Point(768, 4)
        Me.btPesquisa.Name = "btPesquisa"
        Me.btPesquisa.Size = New System.Drawing.Size(23, 23)
        Me.btPesquisa.TabIndex = 2
        Me.btPesquisa.Text = "Button1"
        '
        'btPesquisaP
        '
        Me.btPesquisaP.CustomTemplate = "btSearch"
        Me.btPesquisaP.Location = New System.Drawing.Point(768, 205)
        Me.btPesquisaP.Name = "btPesquisaP"
        Me.btPesquisaP.Size = New System.Drawing.Size(23, 23)
        Me.btPesquisaP.TabIndex = 2
        Me.btPesquisaP.Text = "Button1"
        '
        'JWarningPropostaAprovador
        '
        Me.Controls.Add(Me.btPesquisaP)
        Me.Controls.Add(Me.btPesquisa)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTurmasP)
        Me.Controls.Add(Me.txtAlunosP)
        Me.Controls.Add(Me.DGPropostas)
        Me.Controls.Add(Me.btAprovar)
        Me.Controls.Add(Me.txtAlunos)
        Me.Controls.Add(Me.txtTurmas)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(800, 434)
        Me.Text = "Possíveis conflitos de agendamento"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGPropostas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtAtividade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPublico As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAlunos As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtTurmas As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents txtAlunos As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents btAprovar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents DGPropostas As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents txtAlunosP As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents txtTurmasP As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents dgtAtividadeP As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPublicoP As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTurmasP As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAlunosP As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtScrollP As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDatas As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDatasP As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btPesquisaP As Gizmox.WebGUI.Forms.Button

End Class
