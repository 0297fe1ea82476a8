<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JSelecionarObjetivosProjeetoEducativo
    Inherits InovarMais.Core.Web.FormBase


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.LV = New Gizmox.WebGUI.Forms.ListView()
        Me.colDrag = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colSigla = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colDescricao = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.ColumnHeader3 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colScroll = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(834, 320)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'btnAdicionar
        '
        Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionar.Location = New System.Drawing.Point(10, 10)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(100, 23)
        Me.btnAdicionar.TabIndex = 1
        Me.btnAdicionar.Text = "Adicionar"
        '
        'LV
        '
        Me.LV.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colDrag, Me.colSigla, Me.colDescricao, Me.ColumnHeader3, Me.colScroll})
        Me.LV.DataMember = Nothing
        Me.LV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV.Location = New System.Drawing.Point(10, 43)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(924, 268)
        Me.LV.TabIndex = 2
        '
        'colDrag
        '
        Me.colDrag.Text = ""
        Me.colDrag.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.colDrag.Width = 20
        '
        'colSigla
        '
        Me.colSigla.Text = "Sigla"
        Me.colSigla.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Informational
        Me.colSigla.Width = 150
        '
        'colDescricao
        '
        Me.colDescricao.Text = "Descrição"
        Me.colDescricao.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Informational
        Me.colDescricao.Width = 706
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Informational
        Me.ColumnHeader3.Width = 20
        '
        'colScroll
        '
        Me.colScroll.Text = ""
        Me.colScroll.Width = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(116, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Para mudar a posição de um objetivo, arraste a respetiva linha pela primeira coluna" &
    "."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 324)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Em grelhas e gráficos, os objetivos são representados pela sua sigla, pelo que se r" &
    "ecomenda o seu uso."
        '
        'JSelecionarObjetivosProjeetoEducativo
        '
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.btnAdicionar)
        Me.Controls.Add(Me.btnGuardar)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(943, 352)
        Me.Text = " Objetivos do projeto educativo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LV As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents colDrag As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colSigla As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colDescricao As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colScroll As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label

End Class
