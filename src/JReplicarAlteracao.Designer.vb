<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JReplicarAlteracao
    Inherits InovarMais.Core.Web.FormBase


    'O formulário substitui o método Dispose para limpar a lista de componentes.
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
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEstrutura = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.ckb = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.ckbAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtNome, Me.dgtEstrutura, Me.ckb})
        Me.DG.Location = New System.Drawing.Point(9, 28)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(742, 274)
        Me.DG.TabIndex = 0
        Me.DG.UseInternalPaging = False
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtNome.HeaderText = "Nome da atividade"
        Me.dgtNome.Name = "dgtNome"
        '
        'dgtEstrutura
        '
        Me.dgtEstrutura.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtEstrutura.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtEstrutura.HeaderText = "Estrutura"
        Me.dgtEstrutura.Name = "dgtEstrutura"
        '
        'ckb
        '
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = False
        Me.ckb.DefaultCellStyle = DataGridViewCellStyle2
        Me.ckb.HeaderText = " "
        Me.ckb.Name = "ckb"
        Me.ckb.Width = 20
        '
        'ckbAll
        '
        Me.ckbAll.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbAll.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbAll.Location = New System.Drawing.Point(690, 8)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(57, 17)
        Me.ckbAll.TabIndex = 1
        Me.ckbAll.Text = "Todas"
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(651, 307)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'JReplicarAlteracao
        '
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.ckbAll)
        Me.Controls.Add(Me.DG)
        Me.CustomTemplate = "PopUp"
        Me.Size = New System.Drawing.Size(760, 339)
        Me.Text = "Atualizar designação nas atividades"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEstrutura As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ckb As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ckbAll As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
End Class
