<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JRecuperaPlurianuais
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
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
        Me.LV = New Gizmox.WebGUI.Forms.ListView()
        Me.dgtNome = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.dgtProponente = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.dgtData = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.dgtAlunosETurmas = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'LV
        '
        Me.LV.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.dgtNome, Me.dgtProponente, Me.dgtData, Me.dgtAlunosETurmas})
        Me.LV.DataMember = Nothing
        Me.LV.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.LV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV.FullRowSelect = True
        Me.LV.Location = New System.Drawing.Point(0, 17)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(980, 301)
        Me.LV.TabIndex = 2
        '
        'dgtNome
        '
        Me.dgtNome.Text = "Nome"
        Me.dgtNome.Width = 200
        '
        'dgtProponente
        '
        Me.dgtProponente.Text = "Proponente"
        Me.dgtProponente.Width = 150
        '
        'dgtData
        '
        Me.dgtData.Text = "Datas"
        Me.dgtData.Width = 200
        '
        'dgtAlunosETurmas
        '
        Me.dgtAlunosETurmas.Text = "Turmas/Alunos"
        Me.dgtAlunosETurmas.Width = 410
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(980, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Para ver detalhes, alterar alguns campos e recuperar a proposta, clique na linha " &
    "da atividade"
        '
        'JRecuperaPlurianuais
        '
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(980, 318)
        Me.Text = "JRecuperaPlurianuais"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LV As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents dgtNome As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents dgtProponente As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents dgtData As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents dgtAlunosETurmas As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
End Class
