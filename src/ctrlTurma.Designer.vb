Imports Gizmox.WebGUI.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlTurma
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Me.ckbAll = New Gizmox.WebGUI.Forms.CheckBox()
        Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
        Me.dgtTurma = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        Me.dgtCkb = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ckbAll
        '
        Me.ckbAll.AutoSize = True
        Me.ckbAll.Location = New System.Drawing.Point(81, 1)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(15, 14)
        Me.ckbAll.TabIndex = 0
        '
        'DG
        '
        Me.DG.AllowDrag = False
        Me.DG.AllowDragTargetsPropagation = False
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeColumns = False
        Me.DG.AllowUserToResizeRows = False
        Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtTurma, Me.dgtCkb, Me.DataGridViewTextBoxColumn2})
        Me.DG.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.DG.Location = New System.Drawing.Point(0, 0)
        Me.DG.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.DG.Name = "DG"
        Me.DG.RowHeadersVisible = False
        Me.DG.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.DG.Size = New System.Drawing.Size(150, 159)
        Me.DG.TabIndex = 1
        Me.DG.UseInternalPaging = False
        '
        'dgtTurma
        '
        Me.dgtTurma.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgtTurma.HeaderText = "10.º"
        Me.dgtTurma.Name = "dgtTurma"
        Me.dgtTurma.Width = 75
        '
        'dgtCkb
        '
        DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = False
        Me.dgtCkb.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgtCkb.HeaderText = " "
        Me.dgtCkb.Name = "dgtCkb"
        Me.dgtCkb.Width = 25
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn2.HeaderText = " "
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 18
        '
        'ctrlTurma
        '
        Me.Controls.Add(Me.ckbAll)
        Me.Controls.Add(Me.DG)
        Me.Size = New System.Drawing.Size(123, 159)
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ckbAll As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtTurma As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtCkb As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn

End Class
