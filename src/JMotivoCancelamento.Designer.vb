<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JMotivoCancelamento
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
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.txtMotivo = New Gizmox.WebGUI.Forms.TextBox()
        Me.cmbMotivo = New Gizmox.WebGUI.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btnGuardar
        '
        Me.btnGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(360, 341)
        Me.btnGuardar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 6, 0)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'txtMotivo
        '
        Me.txtMotivo.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtMotivo.Location = New System.Drawing.Point(12, 33)
        Me.txtMotivo.Multiline = True
        Me.txtMotivo.Name = "txtMotivo"
        Me.txtMotivo.Size = New System.Drawing.Size(448, 299)
        Me.txtMotivo.TabIndex = 2
        '
        'cmbMotivo
        '
        Me.cmbMotivo.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.cmbMotivo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMotivo.FormattingEnabled = True
        Me.cmbMotivo.Location = New System.Drawing.Point(12, 9)
        Me.cmbMotivo.Name = "cmbMotivo"
        Me.cmbMotivo.Size = New System.Drawing.Size(448, 21)
        Me.cmbMotivo.TabIndex = 3
        '
        'JMotivoCancelamento
        '
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(145, Byte), Integer)))
        Me.Controls.Add(Me.cmbMotivo)
        Me.Controls.Add(Me.txtMotivo)
        Me.Controls.Add(Me.btnGuardar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(475, 373)
        Me.Text = "Motivo de cancelamento"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents txtMotivo As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents cmbMotivo As Gizmox.WebGUI.Forms.ComboBox
End Class
