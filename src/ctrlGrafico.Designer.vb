<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlGrafico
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
        Me.btEditar = New Gizmox.WebGUI.Forms.Button()
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btExpand = New Gizmox.WebGUI.Forms.Button()
        Me.ClientStorage1 = New Gizmox.WebGUI.Forms.Client.ClientStorage()
        Me.SuspendLayout()
        '
        'btEditar
        '
        Me.btEditar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btEditar.CustomTemplate = "btEdit"
        Me.btEditar.Location = New System.Drawing.Point(150, 0)
        Me.btEditar.Name = "btEditar"
        Me.btEditar.Size = New System.Drawing.Size(25, 25)
        Me.btEditar.TabIndex = 0
        Me.btEditar.Text = "e"
        Me.ToolTip1.SetToolTip(Me.btEditar, "Editar gráfico")
        '
        'AspPageBox1
        '
        Me.AspPageBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.AspPageBox1.Location = New System.Drawing.Point(0, 0)
        Me.AspPageBox1.Name = "AspPageBox1"
        Me.AspPageBox1.Path = Nothing
        Me.AspPageBox1.Size = New System.Drawing.Size(200, 200)
        Me.AspPageBox1.TabIndex = 1
        '
        'btExpand
        '
        Me.btExpand.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.btExpand.CustomTemplate = "btExpand"
        Me.btExpand.Location = New System.Drawing.Point(175, 0)
        Me.btExpand.Name = "btExpand"
        Me.btExpand.Size = New System.Drawing.Size(25, 25)
        Me.btExpand.TabIndex = 0
        Me.btExpand.Text = "e"
        Me.ToolTip1.SetToolTip(Me.btExpand, "Expandir gráfico")
        '
        'ClientStorage1
        '
        Me.ClientStorage1.Description = ""
        Me.ClientStorage1.MajorVersion = CType(1US, UShort)
        Me.ClientStorage1.MinorVersion = CType(0US, UShort)
        '
        'ctrlGrafico
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.Controls.Add(Me.btExpand)
        Me.Controls.Add(Me.btEditar)
        Me.Controls.Add(Me.AspPageBox1)
        Me.Size = New System.Drawing.Size(200, 200)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btEditar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents ClientStorage1 As Gizmox.WebGUI.Forms.Client.ClientStorage
    Friend WithEvents btExpand As Gizmox.WebGUI.Forms.Button

End Class
