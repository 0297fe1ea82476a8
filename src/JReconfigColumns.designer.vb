<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JReconfigColumns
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
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.cmbQ1 = New Gizmox.WebGUI.Forms.ComboBox()
        Me.cmbQ2 = New Gizmox.WebGUI.Forms.ComboBox()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.btLimpar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Em vez de resumo da atividade"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(9, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(177, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Em vez de custo previsto (escola)"
        '
        'cmbQ1
        '
        Me.cmbQ1.FormattingEnabled = True
        Me.cmbQ1.Location = New System.Drawing.Point(186, 6)
        Me.cmbQ1.Name = "cmbQ1"
        Me.cmbQ1.Size = New System.Drawing.Size(509, 21)
        Me.cmbQ1.TabIndex = 1
        '
        'cmbQ2
        '
        Me.cmbQ2.FormattingEnabled = True
        Me.cmbQ2.Location = New System.Drawing.Point(186, 33)
        Me.cmbQ2.Name = "cmbQ2"
        Me.cmbQ2.Size = New System.Drawing.Size(509, 21)
        Me.cmbQ2.TabIndex = 1
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Right Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(595, 62)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'btLimpar
        '
        Me.btLimpar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btLimpar.CustomTemplate = "btFuncionalidade"
        Me.btLimpar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btLimpar.Location = New System.Drawing.Point(490, 62)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(100, 23)
        Me.btLimpar.TabIndex = 1
        Me.btLimpar.Text = "Limpar"
        '
        'JReconfigColumns
        '
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.cmbQ2)
        Me.Controls.Add(Me.cmbQ1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(704, 94)
        Me.Text = "Substituir colunas da grelha de atividades"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cmbQ1 As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents cmbQ2 As Gizmox.WebGUI.Forms.ComboBox
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btLimpar As Gizmox.WebGUI.Forms.Button
End Class
