<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JMultiTask
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.ckbPrint = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtAtividade = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtPublicoAlvo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtTurmas = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtAlunos = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtDatas = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.rbtAprovar = New Gizmox.WebGUI.Forms.RadioButton()
        Me.rbtPublicar = New Gizmox.WebGUI.Forms.RadioButton()
        Me.ckbAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btAplicar = New Gizmox.WebGUI.Forms.Button()
        Me.rbtPlurianual = New Gizmox.WebGUI.Forms.RadioButton()
        Me.dgtEstado = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.ckbPrint, Me.dgtAtividade, Me.dgtPublicoAlvo, Me.dgtTurmas, Me.dgtAlunos, Me.dgtDatas, Me.dgtEstado})
        Me.DG.Location = New System.Drawing.Point(9, 36)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(782, 304)
        Me.DG.TabIndex = 0
        '
        'ckbPrint
        '
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = False
        Me.ckbPrint.DefaultCellStyle = DataGridViewCellStyle1
        Me.ckbPrint.HeaderText = " "
        Me.ckbPrint.Name = "ckbPrint"
        Me.ckbPrint.Width = 30
        '
        'dgtAtividade
        '
        Me.dgtAtividade.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAtividade.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtAtividade.HeaderText = "Atividade"
        Me.dgtAtividade.Name = "dgtAtividade"
        Me.dgtAtividade.ReadOnly = True
        '
        'dgtPublicoAlvo
        '
        Me.dgtPublicoAlvo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtPublicoAlvo.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtPublicoAlvo.HeaderText = "Público-alvo"
        Me.dgtPublicoAlvo.Name = "dgtPublicoAlvo"
        Me.dgtPublicoAlvo.ReadOnly = True
        '
        'dgtTurmas
        '
        Me.dgtTurmas.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtTurmas.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtTurmas.HeaderText = "Turmas"
        Me.dgtTurmas.Name = "dgtTurmas"
        Me.dgtTurmas.ReadOnly = True
        '
        'dgtAlunos
        '
        Me.dgtAlunos.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtAlunos.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtAlunos.HeaderText = "Alunos"
        Me.dgtAlunos.Name = "dgtAlunos"
        Me.dgtAlunos.ReadOnly = True
        '
        'dgtDatas
        '
        Me.dgtDatas.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtDatas.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgtDatas.HeaderText = "Datas"
        Me.dgtDatas.Name = "dgtDatas"
        Me.dgtDatas.ReadOnly = True
        '
        'rbtAprovar
        '
        Me.rbtAprovar.AutoSize = True
        Me.rbtAprovar.Checked = True
        Me.rbtAprovar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtAprovar.Location = New System.Drawing.Point(9, 9)
        Me.rbtAprovar.Name = "rbtAprovar"
        Me.rbtAprovar.Size = New System.Drawing.Size(64, 17)
        Me.rbtAprovar.TabIndex = 2
        Me.rbtAprovar.Text = "Aprovar"
        '
        'rbtPublicar
        '
        Me.rbtPublicar.AutoSize = True
        Me.rbtPublicar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtPublicar.Location = New System.Drawing.Point(83, 9)
        Me.rbtPublicar.Name = "rbtPublicar"
        Me.rbtPublicar.Size = New System.Drawing.Size(62, 17)
        Me.rbtPublicar.TabIndex = 2
        Me.rbtPublicar.Text = "Publicar"
        '
        'ckbAll
        '
        Me.ckbAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbAll.Location = New System.Drawing.Point(17, 36)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(15, 23)
        Me.ckbAll.TabIndex = 3
        '
        'btAplicar
        '
        Me.btAplicar.CustomTemplate = "btGuardarText"
        Me.btAplicar.Location = New System.Drawing.Point(691, 345)
        Me.btAplicar.Name = "btAplicar"
        Me.btAplicar.Size = New System.Drawing.Size(100, 23)
        Me.btAplicar.TabIndex = 4
        Me.btAplicar.Text = "Guardar"
        '
        'rbtPlurianual
        '
        Me.rbtPlurianual.AutoSize = True
        Me.rbtPlurianual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtPlurianual.Location = New System.Drawing.Point(155, 9)
        Me.rbtPlurianual.Name = "rbtPlurianual"
        Me.rbtPlurianual.Size = New System.Drawing.Size(71, 17)
        Me.rbtPlurianual.TabIndex = 2
        Me.rbtPlurianual.Text = "Plurianual"
        '
        'dgtEstado
        '
        Me.dgtEstado.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtEstado.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgtEstado.HeaderText = "Estado"
        Me.dgtEstado.Name = "dgtEstado"
        '
        'JMultiTask
        '
        Me.Controls.Add(Me.rbtPlurianual)
        Me.Controls.Add(Me.btAplicar)
        Me.Controls.Add(Me.ckbAll)
        Me.Controls.Add(Me.rbtPublicar)
        Me.Controls.Add(Me.rbtAprovar)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(800, 376)
        Me.Text = "Ações em massa"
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
    Friend WithEvents rbtAprovar As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents rbtPublicar As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents ckbAll As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents btAplicar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents rbtPlurianual As Gizmox.WebGUI.Forms.RadioButton
    Friend WithEvents dgtEstado As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
