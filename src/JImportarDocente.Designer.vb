<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JImportarDocente
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.lbTexto = New Gizmox.WebGUI.Forms.Label()
        Me.OpenFileDialogXLS = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.btnImportar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'lbTexto
        '
        Me.lbTexto.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lbTexto.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lbTexto.ForeColor = System.Drawing.Color.Black
        Me.lbTexto.Location = New System.Drawing.Point(12, 9)
        Me.lbTexto.Name = "lbTexto"
        Me.lbTexto.Size = New System.Drawing.Size(476, 177)
        Me.lbTexto.TabIndex = 0
        Me.lbTexto.Text = "Nome Completo"
        '
        'OpenFileDialogXLS
        '
        Me.OpenFileDialogXLS.Theme = ""
        '
        'btnImportar
        '
        Me.btnImportar.CustomTemplate = "btFuncionalidade"
        Me.btnImportar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportar.Location = New System.Drawing.Point(388, 196)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(100, 23)
        Me.btnImportar.TabIndex = 1
        Me.btnImportar.Text = "Importar"
        Me.ToolTip1.SetToolTip(Me.btnImportar, "Importar")
        '
        'JImportarDocente
        '
        Me.BackColor = System.Drawing.Color.White
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Blue)
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.lbTexto)
        Me.CustomTemplate = "PopUp"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(504, 228)
        Me.StartPosition = Gizmox.WebGUI.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importação de docentes"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Private WithEvents lbTexto As Gizmox.WebGUI.Forms.Label
    Private WithEvents OpenFileDialogXLS As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents btnImportar As Gizmox.WebGUI.Forms.Button
End Class
