<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfirmarAlteracoes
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
        Me.ckbRetroativos = New Gizmox.WebGUI.Forms.CheckBox()
        Me.ckbLog = New Gizmox.WebGUI.Forms.CheckBox()
        Me.lblPergunta = New Gizmox.WebGUI.Forms.Label()
        Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
        Me.SuspendLayout()
        '
        'ckbRetroativos
        '
        Me.ckbRetroativos.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ckbRetroativos.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbRetroativos.Location = New System.Drawing.Point(0, 58)
        Me.ckbRetroativos.Name = "ckbRetroativos"
        Me.ckbRetroativos.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.ckbRetroativos.Size = New System.Drawing.Size(560, 25)
        Me.ckbRetroativos.TabIndex = 0
        Me.ckbRetroativos.Text = "Esta alteração tem efeitos retroativos."
        '
        'ckbLog
        '
        Me.ckbLog.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ckbLog.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbLog.Location = New System.Drawing.Point(0, 81)
        Me.ckbLog.Name = "ckbLog"
        Me.ckbLog.Padding = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.ckbLog.Size = New System.Drawing.Size(560, 25)
        Me.ckbLog.TabIndex = 0
        Me.ckbLog.Text = "Esta alteração ficará registada (operador e data)."
        '
        'lblPergunta
        '
        Me.lblPergunta.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.lblPergunta.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPergunta.Location = New System.Drawing.Point(0, 0)
        Me.lblPergunta.Name = "lblPergunta"
        Me.lblPergunta.Padding = New Gizmox.WebGUI.Forms.Padding(5)
        Me.lblPergunta.Size = New System.Drawing.Size(560, 58)
        Me.lblPergunta.TabIndex = 1
        Me.lblPergunta.Text = "Label1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Confirme aceitando as condiç" & _
    "ões abaixo."
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btnGuardar.CustomTemplate = "btGuardarText"
        Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGuardar.Location = New System.Drawing.Point(433, 115)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(118, 23)
        Me.btnGuardar.TabIndex = 1
        Me.btnGuardar.Text = "Aplicar alterações"
        '
        'JConfirmarAlteracoes
        '
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.ckbLog)
        Me.Controls.Add(Me.ckbRetroativos)
        Me.Controls.Add(Me.lblPergunta)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedSingle
        Me.Size = New System.Drawing.Size(560, 147)
        Me.Text = "Confirmar alterações"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ckbRetroativos As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents ckbLog As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents lblPergunta As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
End Class
