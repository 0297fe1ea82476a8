<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlFiltroMartelado
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNomeProponente = New Gizmox.WebGUI.Forms.TextBox()
        Me.dtpInicio = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.dtpFim = New Gizmox.WebGUI.Forms.DateTimePicker()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.ckbDatas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'txtNomeProponente
        '
        Me.txtNomeProponente.Location = New System.Drawing.Point(142, 10)
        Me.txtNomeProponente.Name = "txtNomeProponente"
        Me.txtNomeProponente.Size = New System.Drawing.Size(753, 20)
        Me.txtNomeProponente.TabIndex = 1
        '
        'dtpInicio
        '
        Me.dtpInicio.CustomFormat = ""
        Me.dtpInicio.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.dtpInicio.Location = New System.Drawing.Point(142, 5)
        Me.dtpInicio.Name = "dtpInicio"
        Me.dtpInicio.Size = New System.Drawing.Size(94, 21)
        Me.dtpInicio.TabIndex = 2
        '
        'dtpFim
        '
        Me.dtpFim.CustomFormat = ""
        Me.dtpFim.Format = Gizmox.WebGUI.Forms.DateTimePickerFormat.Short
        Me.dtpFim.Location = New System.Drawing.Point(266, 5)
        Me.dtpFim.Name = "dtpFim"
        Me.dtpFim.Size = New System.Drawing.Size(94, 21)
        Me.dtpFim.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(35, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 18)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Proponente"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data de submissão"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(241, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 18)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "a"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ckbDatas)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.dtpInicio)
        Me.Panel1.Controls.Add(Me.dtpFim)
        Me.Panel1.Location = New System.Drawing.Point(0, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(369, 32)
        Me.Panel1.TabIndex = 3
        '
        'ckbDatas
        '
        Me.ckbDatas.AutoSize = true
        Me.ckbDatas.Location = New System.Drawing.Point(9, 2)
        Me.ckbDatas.Name = "ckbDatas"
        Me.ckbDatas.Size = New System.Drawing.Size(15, 14)
        Me.ckbDatas.TabIndex = 4
        '
        'ctrlFiltroMartelado
        '
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNomeProponente)
        Me.Size = New System.Drawing.Size(905, 67)
        Me.Panel1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents txtNomeProponente As Gizmox.WebGUI.Forms.TextBox
    Friend WithEvents dtpInicio As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents dtpFim As Gizmox.WebGUI.Forms.DateTimePicker
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ckbDatas As Gizmox.WebGUI.Forms.CheckBox
End Class
