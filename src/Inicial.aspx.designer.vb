<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Inicial

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PNLWrap = New Gizmox.WebGUI.Forms.Panel()
        Me.MenuItem3 = New Gizmox.WebGUI.Forms.MenuItem()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.lblContacto = New Gizmox.WebGUI.Forms.Label()
        Me.lblVersao = New Gizmox.WebGUI.Forms.Label()
        Me.Header1 = New CalneVex.Header()
        Me.Menus1 = New CalneVex.Menus()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PNLWrap
        '
        Me.PNLWrap.AutoScroll = True
        Me.PNLWrap.BackColor = System.Drawing.Color.White
        Me.PNLWrap.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Gray)
        Me.PNLWrap.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.PNLWrap.Location = New System.Drawing.Point(0, 150)
        Me.PNLWrap.Margin = New Gizmox.WebGUI.Forms.Padding(20, 15, 20, 6)
        Me.PNLWrap.Name = "PNLWrap"
        Me.PNLWrap.Size = New System.Drawing.Size(1000, 525)
        Me.PNLWrap.TabIndex = 0
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = -1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(52, 106, 89)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.lblContacto)
        Me.Panel1.Controls.Add(Me.lblVersao)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 659)
        Me.Panel1.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 0, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1000, 17)
        Me.Panel1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25F)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(280, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(440, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Contoso Sistemas - Sistemas de Informação© - Todos os direitos reservados"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblContacto
        '
        Me.lblContacto.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.lblContacto.Font = New System.Drawing.Font("Trebuchet MS", 8.25F)
        Me.lblContacto.ForeColor = System.Drawing.Color.White
        Me.lblContacto.Location = New System.Drawing.Point(700, 0)
        Me.lblContacto.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 10, 0)
        Me.lblContacto.Name = "lblContacto"
        Me.lblContacto.Size = New System.Drawing.Size(280, 17)
        Me.lblContacto.TabIndex = 0
        Me.lblContacto.Text = "Apoio ao cliente: 000 000 000 | geral@contoso.example"
        Me.lblContacto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVersao
        '
        Me.lblVersao.Dock = Gizmox.WebGUI.Forms.DockStyle.Left
        Me.lblVersao.Font = New System.Drawing.Font("Trebuchet MS", 8.25F)
        Me.lblVersao.ForeColor = System.Drawing.Color.White
        Me.lblVersao.Location = New System.Drawing.Point(0, 0)
        Me.lblVersao.Margin = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.lblVersao.Name = "lblVersao"
        Me.lblVersao.Size = New System.Drawing.Size(280, 17)
        Me.lblVersao.TabIndex = 0
        Me.lblVersao.Text = "2015.001"
        Me.lblVersao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Header1
        '
        Me.Header1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.Header1.BackColor = System.Drawing.Color.FromArgb(75, 152, 127)
        Me.Header1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Header1.Location = New System.Drawing.Point(0, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(1000, 90)
        Me.Header1.TabIndex = 0
        '
        'Menus1
        '
        Me.Menus1.AutoValidate = Gizmox.WebGUI.Forms.AutoValidate.EnablePreventFocusChange
        Me.Menus1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Menus1.Location = New System.Drawing.Point(0, 90)
        Me.Menus1.Name = "Menus1"
        Me.Menus1.Size = New System.Drawing.Size(1000, 44)
        Me.Menus1.TabIndex = 2
        '
        'Inicial
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PNLWrap)
        Me.Controls.Add(Me.Menus1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Header1)
        Me.Size = New System.Drawing.Size(1000, 676)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    '''<summary>
    '''Componente PNLWrap.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents PNLWrap As Gizmox.WebGUI.Forms.Panel
    
    '''<summary>
    '''Componente MenuItem3.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents MenuItem3 As Gizmox.WebGUI.Forms.MenuItem
    
    '''<summary>
    '''Componente Panel1.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    
    '''<summary>
    '''Componente Header1.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents Header1 As CalneVex.Header
    
    '''<summary>
    '''Componente Menus1.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents Menus1 As CalneVex.Menus
    
    '''<summary>
    '''Componente Label2.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    
    '''<summary>
    '''Componente lblContacto.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents lblContacto As Gizmox.WebGUI.Forms.Label
    
    '''<summary>
    '''Componente lblVersao.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents lblVersao As Gizmox.WebGUI.Forms.Label
    
    '''<summary>
    '''Componente ToolTip1.
    '''</summary>
    '''<remarks>
    '''Campo automaticamente gerado.
    '''Modificar a declaração do campo para movê-lo para o arquivo code-behind.
    '''</remarks>
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
End Class
