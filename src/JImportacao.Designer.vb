<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JImportacao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JImportacao))
        Me.btExcel = New Gizmox.WebGUI.Forms.Button()
        Me.btImportar = New Gizmox.WebGUI.Forms.Button()
        Me.txt = New Gizmox.WebGUI.Forms.TextBox()
        Me.OpenFileDialog1 = New Gizmox.WebGUI.Forms.OpenFileDialog()
        Me.SuspendLayout()
        '
        'btExcel
        '
        Me.btExcel.CustomTemplate = "btFuncionalidade"
        Me.btExcel.Location = New System.Drawing.Point(398, 9)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(100, 23)
        Me.btExcel.TabIndex = 1
        Me.btExcel.Text = "Ficheiro Excel"
        '
        'btImportar
        '
        Me.btImportar.CustomTemplate = "btFuncionalidade"
        Me.btImportar.Location = New System.Drawing.Point(398, 37)
        Me.btImportar.Name = "btImportar"
        Me.btImportar.Size = New System.Drawing.Size(100, 23)
        Me.btImportar.TabIndex = 2
        Me.btImportar.Text = "Importar"
        '
        'txt
        '
        Me.txt.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txt.Location = New System.Drawing.Point(12, 9)
        Me.txt.Multiline = True
        Me.txt.Name = "txt"
        Me.txt.ScrollBars = Gizmox.WebGUI.Forms.ScrollBars.Vertical
        Me.txt.Size = New System.Drawing.Size(383, 345)
        Me.txt.TabIndex = 3
        Me.txt.Text = resources.GetString("txt.Text")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Theme = ""
        '
        'JImportacao
        '
        Me.Controls.Add(Me.txt)
        Me.Controls.Add(Me.btImportar)
        Me.Controls.Add(Me.btExcel)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(506, 366)
        Me.Text = "Importação"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btExcel As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btImportar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txt As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As Gizmox.WebGUI.Forms.OpenFileDialog
End Class
