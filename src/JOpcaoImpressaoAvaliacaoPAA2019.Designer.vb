<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JOpcaoImpressaoAvaliacaoPAA2019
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
        Me.btDoc = New Gizmox.WebGUI.Forms.Button()
        Me.btPdf = New Gizmox.WebGUI.Forms.Button()
        Me.GroupBox3 = New Gizmox.WebGUI.Forms.GroupBox()
        Me.ckbTabelas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.cmbIntervalo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btDoc
        '
        Me.btDoc.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btDoc.CustomTemplate = "btWord"
        Me.btDoc.Location = New System.Drawing.Point(142, 109)
        Me.btDoc.Name = "btDoc"
        Me.btDoc.Size = New System.Drawing.Size(25, 25)
        Me.btDoc.TabIndex = 1
        Me.btDoc.Text = "Button2"
        '
        'btPdf
        '
        Me.btPdf.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btPdf.CustomTemplate = "btPdf"
        Me.btPdf.Location = New System.Drawing.Point(117, 109)
        Me.btPdf.Name = "btPdf"
        Me.btPdf.Size = New System.Drawing.Size(25, 25)
        Me.btPdf.TabIndex = 1
        Me.btPdf.Text = "Button1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbIntervalo)
        Me.GroupBox3.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.GroupBox3.FlatStyle = Gizmox.WebGUI.Forms.FlatStyle.Flat
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(171, 56)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Intervalo a considerar"
        '
        'ckbTabelas
        '
        Me.ckbTabelas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.ckbTabelas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbTabelas.Location = New System.Drawing.Point(14, 66)
        Me.ckbTabelas.Name = "ckbTabelas"
        Me.ckbTabelas.Size = New System.Drawing.Size(142, 33)
        Me.ckbTabelas.TabIndex = 2
        Me.ckbTabelas.Text = "Incluir grelha com as atividades"
        '
        'cmbIntervalo
        '
        Me.cmbIntervalo.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.cmbIntervalo.FormattingEnabled = True
        Me.cmbIntervalo.Location = New System.Drawing.Point(9, 23)
        Me.cmbIntervalo.Name = "cmbIntervalo"
        Me.cmbIntervalo.Size = New System.Drawing.Size(153, 21)
        Me.cmbIntervalo.TabIndex = 1
        '
        'JOpcaoImpressaoAvaliacaoPAA2019
        '
        Me.Controls.Add(Me.ckbTabelas)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btPdf)
        Me.Controls.Add(Me.btDoc)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(171, 138)
        Me.Text = "Opções"
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btDoc As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btPdf As Gizmox.WebGUI.Forms.Button
    Friend WithEvents GroupBox3 As Gizmox.WebGUI.Forms.GroupBox
    Friend WithEvents ckbTabelas As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents cmbIntervalo As Gizmox.WebGUI.Forms.ComboBox
End Class
