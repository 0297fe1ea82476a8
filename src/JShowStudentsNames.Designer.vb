<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JShowStudentsNames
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
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtProcesso = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtNome = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtProcesso, Me.dgtNome})
        Me.DG.Location = New System.Drawing.Point(9, 9)
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.Size = New System.Drawing.Size(457, 282)
        Me.DG.TabIndex = 0
        '
        'dgtProcesso
        '
        Me.dgtProcesso.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtProcesso.HeaderText = "Processo"
        Me.dgtProcesso.Name = "dgtProcesso"
        Me.dgtProcesso.ReadOnly = True
        Me.dgtProcesso.Width = 70
        '
        'dgtNome
        '
        Me.dgtNome.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.dgtNome.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtNome.HeaderText = "Nome"
        Me.dgtNome.Name = "dgtNome"
        Me.dgtNome.ReadOnly = True
        '
        'JShowStudentsNames
        '
        Me.Controls.Add(Me.DG)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(475, 300)
        Me.Text = "Respostas ao questionário"
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtProcesso As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
End Class
