<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuEstruturas
    Inherits InovarMais.Core.Web.UserControlBase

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
    'Pode ser modificado utilizando o Windows Form Designer.  
    'Não o modifique utilizando o editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.LV = New Gizmox.WebGUI.Forms.ListView()
        Me.colMover = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colEstrutura = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colValidador = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colCoordenador = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colRecuperar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colApagar = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.colHistorico = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btLog = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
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
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(640, 337)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'LV
        '
        Me.LV.AllowDrop = True
        Me.LV.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.LV.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colMover, Me.colEstrutura, Me.colValidador, Me.colCoordenador, Me.colRecuperar, Me.colApagar, Me.colHistorico})
        Me.LV.Cursor = Gizmox.WebGUI.Forms.Cursors.SizeAll
        Me.LV.DataMember = Nothing
        Me.LV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV.Location = New System.Drawing.Point(10, 43)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(730, 284)
        Me.LV.TabIndex = 2
        '
        'colMover
        '
        Me.colMover.Text = ""
        Me.colMover.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        Me.colMover.Width = 20
        '
        'colEstrutura
        '
        Me.colEstrutura.Text = "Estrutura/Área"
        Me.colEstrutura.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.colEstrutura.Width = 150
        '
        'colValidador
        '
        Me.colValidador.Text = "Validador/Responsável"
        Me.colValidador.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.colValidador.Width = 150
        '
        'colCoordenador
        '
        Me.colCoordenador.Text = "Coordenador"
        Me.colCoordenador.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.colCoordenador.Width = 150
        '
        'colRecuperar
        '
        Me.colRecuperar.Text = ""
        Me.colRecuperar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.colRecuperar.Width = 20
        '
        'colApagar
        '
        Me.colApagar.Text = ""
        Me.colApagar.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.colApagar.Width = 20
        '
        'colHistorico
        '
        Me.colHistorico.Text = ""
        Me.colHistorico.Type = Gizmox.WebGUI.Forms.ListViewColumnType.Control
        Me.colHistorico.Width = 20
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(116, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Para mudar a posição de uma estrutura, arraste a respetiva linha pela primeira co" & _
            "luna."
        '
        'btLog
        '
        Me.btLog.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btLog.CustomTemplate = "btHistorico"
        Me.btLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLog.Location = New System.Drawing.Point(717, 10)
        Me.btLog.Name = "btLog"
        Me.btLog.Size = New System.Drawing.Size(23, 23)
        Me.btLog.TabIndex = 1
        Me.btLog.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btLog, "Ver histórico de alterações")
        '
        'MenuEstruturas
        '
        Me.Controls.Add(Me.btLog)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.btnAdicionar)
        Me.Size = New System.Drawing.Size(750, 369)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LV As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents colEstrutura As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colValidador As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colCoordenador As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colApagar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colRecuperar As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colHistorico As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents colMover As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btLog As Gizmox.WebGUI.Forms.Button

End Class
