<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMotivos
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtAtivo = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.dgtMotivo = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtEdit = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtUsed = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.dgtDelete = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btAdd = New Gizmox.WebGUI.Forms.Button()
        Me.btLog = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtAtivo, Me.dgtMotivo, Me.dgtEdit, Me.dgtUsed, Me.dgtDelete})
        Me.DG.Location = New System.Drawing.Point(9, 37)
        Me.DG.Name = "DG"
        Me.DG.Size = New System.Drawing.Size(709, 292)
        Me.DG.TabIndex = 0
        Me.DG.UseInternalPaging = False
        '
        'dgtAtivo
        '
        DataGridViewCellStyle1.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = False
        Me.dgtAtivo.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtAtivo.HeaderText = "Ativo"
        Me.dgtAtivo.Name = "dgtAtivo"
        Me.dgtAtivo.Width = 50
        '
        'dgtMotivo
        '
        Me.dgtMotivo.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtMotivo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtMotivo.HeaderText = "Motivo"
        Me.dgtMotivo.Name = "dgtMotivo"
        '
        'dgtEdit
        '
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.dgtEdit.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgtEdit.HeaderText = " "
        Me.dgtEdit.Name = "dgtEdit"
        Me.dgtEdit.ToolTipText = "Alterar"
        Me.dgtEdit.Width = 25
        '
        'dgtUsed
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = Nothing
        Me.dgtUsed.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgtUsed.HeaderText = " "
        Me.dgtUsed.Name = "dgtUsed"
        Me.dgtUsed.ToolTipText = "Consultar outros motivos"
        Me.dgtUsed.Width = 25
        '
        'dgtDelete
        '
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = Nothing
        Me.dgtDelete.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgtDelete.HeaderText = " "
        Me.dgtDelete.Name = "dgtDelete"
        Me.dgtDelete.ToolTipText = "Remover"
        Me.dgtDelete.Width = 25
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(618, 334)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'btAdd
        '
        Me.btAdd.CustomTemplate = "btFuncionalidade"
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAdd.Location = New System.Drawing.Point(9, 9)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(100, 23)
        Me.btAdd.TabIndex = 1
        Me.btAdd.Text = "Adicionar"
        '
        'btLog
        '
        Me.btLog.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btLog.CustomTemplate = "btHistorico"
        Me.btLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLog.Location = New System.Drawing.Point(695, 9)
        Me.btLog.Name = "btLog"
        Me.btLog.Size = New System.Drawing.Size(23, 23)
        Me.btLog.TabIndex = 1
        Me.btLog.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btLog, "Histórico")
        '
        'JMotivos
        '
        Me.Controls.Add(Me.btLog)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(727, 366)
        Me.Text = "Motivos para cancelar atividades"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btAdd As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtAtivo As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtMotivo As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btLog As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtEdit As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtUsed As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtDelete As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
