<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JProponente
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
        Me.cmbUtilizador = New Gizmox.WebGUI.Forms.ComboBox()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.lblProponente = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.SuspendLayout()
        '
        'cmbUtilizador
        '
        Me.cmbUtilizador.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizador.FormattingEnabled = True
        Me.cmbUtilizador.Location = New System.Drawing.Point(9, 84)
        Me.cmbUtilizador.Name = "cmbUtilizador"
        Me.cmbUtilizador.Size = New System.Drawing.Size(465, 21)
        Me.cmbUtilizador.TabIndex = 0
        '
        'btnGuardar
        '
        Me.btnGuardar.BackColor = System.Drawing.Color.FromArgb(CType(CType(75, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(127, Byte), Integer))
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(374, 111)
        Me.btnGuardar.Margin = New Gizmox.WebGUI.Forms.Padding(0, 6, 6, 0)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Proponente corrente:"
        '
        'lblProponente
        '
        Me.lblProponente.CustomTemplate = "TextoDestacado"
        Me.lblProponente.Location = New System.Drawing.Point(9, 27)
        Me.lblProponente.Name = "lblProponente"
        Me.lblProponente.Size = New System.Drawing.Size(465, 30)
        Me.lblProponente.TabIndex = 3
        Me.lblProponente.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Novo proponente:"
        '
        'JProponente
        '
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblProponente)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.cmbUtilizador)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(483, 143)
        Me.Text = "Alterar proponente"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbUtilizador As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblProponente As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
End Class
