<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlRecuperacaoAtividade
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Gizmox WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.cmbProponentes = New Gizmox.WebGUI.Forms.ComboBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.PAData = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGuardar)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(0, 159)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(850, 30)
        Me.Panel1.TabIndex = 1
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(745, 4)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Recuperar"
        '
        'Label2
        '
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(671, 30)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Os restantes campos da proposta poderão ser editados pelo proponente no Dossier d" & _
            "e Propostas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmbProponentes)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(850, 21)
        Me.Panel2.TabIndex = 2
        '
        'cmbProponentes
        '
        Me.cmbProponentes.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.cmbProponentes.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
        Me.cmbProponentes.FormattingEnabled = True
        Me.cmbProponentes.Location = New System.Drawing.Point(87, 0)
        Me.cmbProponentes.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 10, 0)
        Me.cmbProponentes.Name = "cmbProponentes"
        Me.cmbProponentes.Size = New System.Drawing.Size(763, 21)
        Me.cmbProponentes.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label1.Size = New System.Drawing.Size(87, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Proponente"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PAData
        '
        Me.PAData.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAData.Location = New System.Drawing.Point(0, 21)
        Me.PAData.Margin = New Gizmox.WebGUI.Forms.Padding(0, 10, 0, 0)
        Me.PAData.Name = "PAData"
        Me.PAData.Size = New System.Drawing.Size(850, 138)
        Me.PAData.TabIndex = 3
        '
        'ctrlRecuperacaoAtividade
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer))
        Me.Controls.Add(Me.PAData)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(850, 140)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents cmbProponentes As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAData As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button

End Class
