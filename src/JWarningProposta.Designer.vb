<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JWarningProposta
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Forms Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Gizmox WebGUI Forms Designer
    'It can be modified using the Gizmox WebGUI Forms Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle106 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle107 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle108 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle109 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle110 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle111 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtividade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublico = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAlunos = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDatas = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.txtTurmas = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.txtAlunos = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.btAdd = New Gizmox.WebGUI.Forms.Button()
        Me.btPesquisa = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtividade, Me.dgtPublico, Me.dgtTurma, Me.dgtAlunos, Me.dgtDatas, Me.dgtScroll})
        Me.DG.Location = New System.Drawing.Point(9, 30)
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.Size = New System.Drawing.Size(782, 219)
        Me.DG.TabIndex = 0
        '
        'dgtAtividade
        '
        Me.dgtAtividade.DefaultCellStyle = DataGridViewCellStyle106
        Me.dgtAtividade.HeaderText = "Atividade"
        Me.dgtAtividade.Name = "dgtAtividade"
        Me.dgtAtividade.ReadOnly = True
        '
        'dgtPublico
        '
        Me.dgtPublico.DefaultCellStyle = DataGridViewCellStyle107
        Me.dgtPublico.HeaderText = "Público-alvo"
        Me.dgtPublico.Name = "dgtPublico"
        Me.dgtPublico.ReadOnly = True
        '
        'dgtTurma
        '
        Me.dgtTurma.DefaultCellStyle = DataGridViewCellStyle108
        Me.dgtTurma.HeaderText = "Turmas"
        Me.dgtTurma.Name = "dgtTurma"
        Me.dgtTurma.ReadOnly = True
        '
        'dgtAlunos
        '
        Me.dgtAlunos.DefaultCellStyle = DataGridViewCellStyle109
        Me.dgtAlunos.HeaderText = "Alunos"
        Me.dgtAlunos.Name = "dgtAlunos"
        Me.dgtAlunos.ReadOnly = True
        '
        'dgtDatas
        '
        Me.dgtDatas.DefaultCellStyle = DataGridViewCellStyle110
        Me.dgtDatas.HeaderText = "Datas"
        Me.dgtDatas.Name = "dgtDatas"
        Me.dgtDatas.ReadOnly = True
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle111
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
        'btAdd
        '
        Me.btAdd.CustomTemplate = "btFuncionalidade"
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdd.Location = New System.Drawing.Point(691, 254)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(100, 23)
        Me.btAdd.TabIndex = 1
        Me.btAdd.Text = "Manter data"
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
        'JWarningProposta
        '
        Me.Controls.Add(Me.btPesquisa)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.txtAlunos)
        Me.Controls.Add(Me.txtTurmas)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(800, 286)
        Me.Text = "Possíveis conflitos de agendamento"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents btAdd As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDatas As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btPesquisa As Gizmox.WebGUI.Forms.Button
End Class
