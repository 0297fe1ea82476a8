<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JImportacaoMadeira
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JImportacaoMadeira))
        Me.btImportar = New Gizmox.WebGUI.Forms.Button()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'btImportar
        '
        Me.btImportar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btImportar.CustomTemplate = "btFuncionalidade"
        Me.btImportar.Location = New System.Drawing.Point(127, 361)
        Me.btImportar.Name = "btImportar"
        Me.btImportar.Size = New System.Drawing.Size(100, 23)
        Me.btImportar.TabIndex = 2
        Me.btImportar.Text = "Importar"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = "PAA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'JImportacaoMadeira
        '
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btImportar)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(236, 393)
        Me.Text = "Importação"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btImportar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
End Class
