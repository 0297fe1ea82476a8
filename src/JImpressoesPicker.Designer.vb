<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JImpressoesPicker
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
        Dim dataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.ckbPrint = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtAtividade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublicoAlvo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurmas = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAlunos = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDatas = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.btExProposta = New Gizmox.WebGUI.Forms.Button()
        Me.btDocProposta = New Gizmox.WebGUI.Forms.Button()
        Me.btPdfProposta = New Gizmox.WebGUI.Forms.Button()
        Me.ckbComData = New Gizmox.WebGUI.Forms.CheckBox()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.ckbPrint, Me.dgtAtividade, Me.dgtPublicoAlvo, Me.dgtTurmas, Me.dgtAlunos, Me.dgtDatas})
        Me.DG.Location = New System.Drawing.Point(9, 9)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(782, 304)
        Me.DG.TabIndex = 0
        '
        'ckbPrint
        '
        dataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.NullValue = False
        Me.ckbPrint.DefaultCellStyle = dataGridViewCellStyle1
        Me.ckbPrint.HeaderText = " "
        Me.ckbPrint.Name = "ckbPrint"
        Me.ckbPrint.Width = 30
        '
        'dgtAtividade
        '
        Me.dgtAtividade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAtividade.DefaultCellStyle = dataGridViewCellStyle2
        Me.dgtAtividade.HeaderText = "Atividade"
        Me.dgtAtividade.Name = "dgtAtividade"
        Me.dgtAtividade.ReadOnly = True
        '
        'dgtPublicoAlvo
        '
        Me.dgtPublicoAlvo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtPublicoAlvo.DefaultCellStyle = dataGridViewCellStyle3
        Me.dgtPublicoAlvo.HeaderText = "Público-alvo"
        Me.dgtPublicoAlvo.Name = "dgtPublicoAlvo"
        Me.dgtPublicoAlvo.ReadOnly = True
        '
        'dgtTurmas
        '
        Me.dgtTurmas.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtTurmas.DefaultCellStyle = dataGridViewCellStyle4
        Me.dgtTurmas.HeaderText = "Turmas"
        Me.dgtTurmas.Name = "dgtTurmas"
        Me.dgtTurmas.ReadOnly = True
        '
        'dgtAlunos
        '
        Me.dgtAlunos.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAlunos.DefaultCellStyle = dataGridViewCellStyle5
        Me.dgtAlunos.HeaderText = "Alunos"
        Me.dgtAlunos.Name = "dgtAlunos"
        Me.dgtAlunos.ReadOnly = True
        '
        'dgtDatas
        '
        Me.dgtDatas.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtDatas.DefaultCellStyle = dataGridViewCellStyle6
        Me.dgtDatas.HeaderText = "Data de realização"
        Me.dgtDatas.Name = "dgtDatas"
        Me.dgtDatas.ReadOnly = True
        '
        'btExProposta
        '
        Me.btExProposta.CustomTemplate = "btExcel"
        Me.btExProposta.Location = New System.Drawing.Point(766, 318)
        Me.btExProposta.Name = "btExProposta"
        Me.btExProposta.Size = New System.Drawing.Size(25, 25)
        Me.btExProposta.TabIndex = 1
        Me.btExProposta.Text = "Button3"
        '
        'btDocProposta
        '
        Me.btDocProposta.CustomTemplate = "btWord"
        Me.btDocProposta.Location = New System.Drawing.Point(741, 318)
        Me.btDocProposta.Name = "btDocProposta"
        Me.btDocProposta.Size = New System.Drawing.Size(25, 25)
        Me.btDocProposta.TabIndex = 1
        Me.btDocProposta.Text = "Button2"
        '
        'btPdfProposta
        '
        Me.btPdfProposta.CustomTemplate = "btPdf"
        Me.btPdfProposta.Location = New System.Drawing.Point(716, 318)
        Me.btPdfProposta.Name = "btPdfProposta"
        Me.btPdfProposta.Size = New System.Drawing.Size(25, 25)
        Me.btPdfProposta.TabIndex = 1
        Me.btPdfProposta.Text = "Button1"
        '
        'ckbComData
        '
        Me.ckbComData.AutoSize = True
        Me.ckbComData.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbComData.Location = New System.Drawing.Point(404, 322)
        Me.ckbComData.Name = "ckbComData"
        Me.ckbComData.Size = New System.Drawing.Size(302, 20)
        Me.ckbComData.TabIndex = 2
        Me.ckbComData.Text = "Incluir data de aprovação nos documentos de proposta"
        '
        'JImpressoesPicker
        '
        Me.Controls.Add(Me.ckbComData)
        Me.Controls.Add(Me.btPdfProposta)
        Me.Controls.Add(Me.btDocProposta)
        Me.Controls.Add(Me.btExProposta)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(800, 351)
        Me.Text = "Impressões"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtAtividade As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPublicoAlvo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTurmas As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAlunos As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtDatas As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ckbPrint As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btExProposta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btDocProposta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btPdfProposta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ckbComData As Gizmox.WebGUI.Forms.CheckBox
End Class
