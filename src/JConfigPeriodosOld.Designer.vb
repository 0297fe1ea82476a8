<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigPeriodosOld
    Inherits InovarMais.Core.Web.FormBase

    'Formulário substitui Dispose para limpar a lista de componentes.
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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.Label3 = New Gizmox.WebGUI.Forms.Label
        Me.Label4 = New Gizmox.WebGUI.Forms.Label
        Me.Label5 = New Gizmox.WebGUI.Forms.Label
        Me.dtp1p = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.dtp1f = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.dtp2f = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.dtp2p = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.dtp3p = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.dtp3f = New Gizmox.WebGUI.Forms.DateTimePicker
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(56, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "1.º Período"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(158, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 25)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "2.º Período"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(260, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 25)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "3.º Período"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(7, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 25)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Inicio"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 25)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Termo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp1p
        '
        Me.dtp1p.CustomFormat = ""
        Me.dtp1p.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtp1p.Location = New System.Drawing.Point(56, 42)
        Me.dtp1p.Name = "dtp1p"
        Me.dtp1p.Size = New System.Drawing.Size(100, 21)
        Me.dtp1p.TabIndex = 1
        '
        'dtp1f
        '
        Me.dtp1f.CustomFormat = ""
        Me.dtp1f.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtp1f.Location = New System.Drawing.Point(56, 70)
        Me.dtp1f.Name = "dtp1f"
        Me.dtp1f.Size = New System.Drawing.Size(100, 21)
        Me.dtp1f.TabIndex = 1
        '
        'dtp2f
        '
        Me.dtp2f.CustomFormat = ""
        Me.dtp2f.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtp2f.Location = New System.Drawing.Point(158, 70)
        Me.dtp2f.Name = "dtp2f"
        Me.dtp2f.Size = New System.Drawing.Size(100, 21)
        Me.dtp2f.TabIndex = 1
        '
        'dtp2p
        '
        Me.dtp2p.CustomFormat = ""
        Me.dtp2p.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtp2p.Location = New System.Drawing.Point(158, 42)
        Me.dtp2p.Name = "dtp2p"
        Me.dtp2p.Size = New System.Drawing.Size(100, 21)
        Me.dtp2p.TabIndex = 1
        '
        'dtp3p
        '
        Me.dtp3p.CustomFormat = ""
        Me.dtp3p.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtp3p.Location = New System.Drawing.Point(260, 42)
        Me.dtp3p.Name = "dtp3p"
        Me.dtp3p.Size = New System.Drawing.Size(100, 21)
        Me.dtp3p.TabIndex = 1
        '
        'dtp3f
        '
        Me.dtp3f.CustomFormat = ""
        Me.dtp3f.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.[Short]
        Me.dtp3f.Location = New System.Drawing.Point(260, 70)
        Me.dtp3f.Name = "dtp3f"
        Me.dtp3f.Size = New System.Drawing.Size(100, 21)
        Me.dtp3f.TabIndex = 1
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(261, 103)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Guardar"
        '
        'JConfigPeriodosOld
        '
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.dtp3f)
        Me.Controls.Add(Me.dtp3p)
        Me.Controls.Add(Me.dtp2p)
        Me.Controls.Add(Me.dtp1f)
        Me.Controls.Add(Me.dtp2f)
        Me.Controls.Add(Me.dtp1p)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(371, 135)
        Me.Text = "Configuração do calendário escolar"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents dtp1p As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtp1f As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtp2f As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtp2p As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtp3p As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtp3f As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
End Class
