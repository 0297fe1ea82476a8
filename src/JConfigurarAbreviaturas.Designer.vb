<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigurarAbreviaturas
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
    'Ele pode ser modificado usando o designer do Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView
        Me.dgtPergunta = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtAbreviatura = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtTooltip = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button
        Me.btTooltip = New Gizmox.WebGUI.Forms.Panel
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtPergunta, Me.dgtAbreviatura, Me.dgtTooltip, Me.dgtScroll})
        Me.DG.Location = New System.Drawing.Point(9, 9)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(893, 254)
        Me.DG.TabIndex = 0
        '
        'dgtPergunta
        '
        Me.dgtPergunta.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtPergunta.HeaderText = "Pergunta"
        Me.dgtPergunta.Name = "dgtPergunta"
        Me.dgtPergunta.ReadOnly = True
        Me.dgtPergunta.Width = 348
        '
        'dgtAbreviatura
        '
        Me.dgtAbreviatura.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtAbreviatura.HeaderText = "Abreviatura"
        Me.dgtAbreviatura.Name = "dgtAbreviatura"
        Me.dgtAbreviatura.Width = 200
        '
        'dgtTooltip
        '
        Me.dgtTooltip.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtTooltip.HeaderText = "Informação adicional"
        Me.dgtTooltip.Name = "dgtTooltip"
        Me.dgtTooltip.Width = 327
        '
        'dgtScroll
        '
        Me.dgtScroll.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtScroll.HeaderText = " "
        Me.dgtScroll.Name = "dgtScroll"
        Me.dgtScroll.ReadOnly = True
        Me.dgtScroll.Width = 18
        '
        'btnGravar
        '
        Me.btnGravar.CustomTemplate = "btGuardarText"
        Me.btnGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Location = New System.Drawing.Point(802, 273)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(100, 23)
        Me.btnGravar.TabIndex = 10
        Me.btnGravar.Text = "Guardar"
        '
        'btTooltip
        '
        Me.btTooltip.CustomTemplate = "pnlHelp"
        Me.btTooltip.Location = New System.Drawing.Point(862, 13)
        Me.btTooltip.Name = "btTooltip"
        Me.btTooltip.Size = New System.Drawing.Size(15, 15)
        Me.btTooltip.TabIndex = 7
        '
        'JConfigurarAbreviaturas
        '
        Me.Controls.Add(Me.btTooltip)
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.DG)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(911, 305)
        Me.Text = "Configurar abreviaturas (a usar nas tabelas) e informação adicional (a usar nos f" & _
            "ormulários)"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtPergunta As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAbreviatura As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtTooltip As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btTooltip As Gizmox.WebGUI.Forms.Panel
End Class
