<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JEscolheEscolaParaTransferencia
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
        Me.cmbEscolas = New Gizmox.WebGUI.Forms.ComboBox()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.lblEscola = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbEscolas
        '
        Me.cmbEscolas.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbEscolas.FormattingEnabled = True
        Me.cmbEscolas.Location = New System.Drawing.Point(9, 10)
        Me.cmbEscolas.Name = "cmbEscolas"
        Me.cmbEscolas.Size = New System.Drawing.Size(562, 21)
        Me.cmbEscolas.TabIndex = 0
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right),Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(471, 37)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'lblEscola
        '
        Me.lblEscola.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblEscola.ForeColor = System.Drawing.Color.Firebrick
        Me.lblEscola.Location = New System.Drawing.Point(9, 39)
        Me.lblEscola.Name = "lblEscola"
        Me.lblEscola.Size = New System.Drawing.Size(455, 18)
        Me.lblEscola.TabIndex = 2
        Me.lblEscola.Text = "Label1"
        Me.lblEscola.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'JEscolheEscolaParaTransferencia
        '
        Me.Controls.Add(Me.lblEscola)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.cmbEscolas)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(580, 69)
        Me.Text = "Escola de destino"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbEscolas As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents lblEscola As Gizmox.WebGUI.Forms.Label
End Class
