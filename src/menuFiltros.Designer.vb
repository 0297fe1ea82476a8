<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class menuFiltros
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Web Forms Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Forms Designer
    'It can be modified using the Web Forms Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblWarning = New Gizmox.WebGUI.Forms.Label()
        Me.btnFiltros = New Gizmox.WebGUI.Forms.Button()
        Me.Button1 = New Gizmox.WebGUI.Forms.Button()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.SuspendLayout()
        '
        'lblWarning
        '
        Me.lblWarning.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblWarning.Location = New System.Drawing.Point(100, 0)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(850, 23)
        Me.lblWarning.TabIndex = 0
        '
        'btnFiltros
        '
        Me.btnFiltros.CustomTemplate = "btFuncionalidade"
        Me.btnFiltros.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.btnFiltros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFiltros.Location = New System.Drawing.Point(0, 0)
        Me.btnFiltros.Name = "btnFiltros"
        Me.btnFiltros.Size = New System.Drawing.Size(100, 23)
        Me.btnFiltros.TabIndex = 1
        Me.btnFiltros.Text = "Filtros avançados"
        '
        'Button1
        '
        Me.Button1.CustomTemplate = "btFuncionalidade"
        Me.Button1.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.Button1.Location = New System.Drawing.Point(950, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(50, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "PE"
        Me.ToolTip1.SetToolTip(Me.Button1, "Consultar objetivos do projeto educativo")
        '
        'menuFiltros
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnFiltros)
        Me.Size = New System.Drawing.Size(1000, 23)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblWarning As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btnFiltros As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Button1 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip

End Class
