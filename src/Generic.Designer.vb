<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Generic
    Inherits Gizmox.WebGUI.Forms.UserControl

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

    'NOTE: The following procedure is required by the Gizmox WebGUI Form Designer
    'It can be modified using the Gizmox WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel
        Me.propPEbox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.propPETitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel
        Me.ativPEbox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.ativPETitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel
        Me.propAlturabox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.propAlturaTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel
        Me.ativAlturabox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.ativAlturaTitulo = New Gizmox.WebGUI.Forms.Label
        Me.propAnosbox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.propAnosTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel
        Me.ativAnosbox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.ativAnosTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel6 = New Gizmox.WebGUI.Forms.Panel
        Me.propEstruturabox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.propEstruturaTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel7 = New Gizmox.WebGUI.Forms.Panel
        Me.ativEstruturabox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.ativEstruturaTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel8 = New Gizmox.WebGUI.Forms.Panel
        Me.propCatbox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.propCatTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel9 = New Gizmox.WebGUI.Forms.Panel
        Me.ativCatbox = New Gizmox.WebGUI.Forms.Hosts.AspPageBox
        Me.ativCatTitulo = New Gizmox.WebGUI.Forms.Label
        Me.Panel10 = New Gizmox.WebGUI.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel1.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel1.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel1.Controls.Add(Me.propPEbox)
        Me.Panel1.Controls.Add(Me.propPETitulo)
        Me.Panel1.Location = New System.Drawing.Point(5, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(320, 215)
        Me.Panel1.TabIndex = 0
        '
        'propPEbox
        '
        Me.propPEbox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.propPEbox.Location = New System.Drawing.Point(0, 23)
        Me.propPEbox.Name = "propPEbox"
        Me.propPEbox.Path = Nothing
        Me.propPEbox.Size = New System.Drawing.Size(318, 190)
        Me.propPEbox.TabIndex = 0
        '
        'propPETitulo
        '
        Me.propPETitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.propPETitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.propPETitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.propPETitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.propPETitulo.Location = New System.Drawing.Point(0, 0)
        Me.propPETitulo.Name = "propPETitulo"
        Me.propPETitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.propPETitulo.Size = New System.Drawing.Size(318, 23)
        Me.propPETitulo.TabIndex = 1
        Me.propPETitulo.Text = "Label1"
        Me.propPETitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel2.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel2.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel2.Controls.Add(Me.ativPEbox)
        Me.Panel2.Controls.Add(Me.ativPETitulo)
        Me.Panel2.Location = New System.Drawing.Point(335, 10)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(320, 215)
        Me.Panel2.TabIndex = 0
        '
        'ativPEbox
        '
        Me.ativPEbox.BackColor = System.Drawing.Color.Transparent
        Me.ativPEbox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ativPEbox.Location = New System.Drawing.Point(0, 23)
        Me.ativPEbox.Name = "ativPEbox"
        Me.ativPEbox.Path = Nothing
        Me.ativPEbox.Size = New System.Drawing.Size(318, 190)
        Me.ativPEbox.TabIndex = 0
        '
        'ativPETitulo
        '
        Me.ativPETitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.ativPETitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ativPETitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ativPETitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ativPETitulo.Location = New System.Drawing.Point(0, 0)
        Me.ativPETitulo.Name = "ativPETitulo"
        Me.ativPETitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ativPETitulo.Size = New System.Drawing.Size(318, 23)
        Me.ativPETitulo.TabIndex = 1
        Me.ativPETitulo.Text = "Label2"
        Me.ativPETitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel3.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel3.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel3.Controls.Add(Me.propAlturabox)
        Me.Panel3.Controls.Add(Me.propAlturaTitulo)
        Me.Panel3.Location = New System.Drawing.Point(5, 234)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(320, 215)
        Me.Panel3.TabIndex = 0
        '
        'propAlturabox
        '
        Me.propAlturabox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.propAlturabox.Location = New System.Drawing.Point(0, 23)
        Me.propAlturabox.Name = "propAlturabox"
        Me.propAlturabox.Path = Nothing
        Me.propAlturabox.Size = New System.Drawing.Size(318, 190)
        Me.propAlturabox.TabIndex = 0
        '
        'propAlturaTitulo
        '
        Me.propAlturaTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.propAlturaTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.propAlturaTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.propAlturaTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.propAlturaTitulo.Location = New System.Drawing.Point(0, 0)
        Me.propAlturaTitulo.Name = "propAlturaTitulo"
        Me.propAlturaTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.propAlturaTitulo.Size = New System.Drawing.Size(318, 23)
        Me.propAlturaTitulo.TabIndex = 1
        Me.propAlturaTitulo.Text = "Label3"
        Me.propAlturaTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel4.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel4.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel4.Controls.Add(Me.ativAlturabox)
        Me.Panel4.Controls.Add(Me.ativAlturaTitulo)
        Me.Panel4.Location = New System.Drawing.Point(335, 234)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(320, 215)
        Me.Panel4.TabIndex = 0
        '
        'ativAlturabox
        '
        Me.ativAlturabox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ativAlturabox.Location = New System.Drawing.Point(0, 23)
        Me.ativAlturabox.Name = "ativAlturabox"
        Me.ativAlturabox.Path = Nothing
        Me.ativAlturabox.Size = New System.Drawing.Size(318, 190)
        Me.ativAlturabox.TabIndex = 0
        '
        'ativAlturaTitulo
        '
        Me.ativAlturaTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.ativAlturaTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ativAlturaTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ativAlturaTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ativAlturaTitulo.Location = New System.Drawing.Point(0, 0)
        Me.ativAlturaTitulo.Name = "ativAlturaTitulo"
        Me.ativAlturaTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ativAlturaTitulo.Size = New System.Drawing.Size(318, 23)
        Me.ativAlturaTitulo.TabIndex = 1
        Me.ativAlturaTitulo.Text = "Label4"
        Me.ativAlturaTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'propAnosbox
        '
        Me.propAnosbox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.propAnosbox.Location = New System.Drawing.Point(0, 23)
        Me.propAnosbox.Name = "propAnosbox"
        Me.propAnosbox.Path = Nothing
        Me.propAnosbox.Size = New System.Drawing.Size(318, 190)
        Me.propAnosbox.TabIndex = 0
        '
        'propAnosTitulo
        '
        Me.propAnosTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.propAnosTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.propAnosTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.propAnosTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.propAnosTitulo.Location = New System.Drawing.Point(0, 0)
        Me.propAnosTitulo.Name = "propAnosTitulo"
        Me.propAnosTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.propAnosTitulo.Size = New System.Drawing.Size(318, 23)
        Me.propAnosTitulo.TabIndex = 1
        Me.propAnosTitulo.Text = "Label5"
        Me.propAnosTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel5.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel5.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel5.Controls.Add(Me.propAnosbox)
        Me.Panel5.Controls.Add(Me.propAnosTitulo)
        Me.Panel5.Location = New System.Drawing.Point(5, 459)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(320, 215)
        Me.Panel5.TabIndex = 0
        '
        'ativAnosbox
        '
        Me.ativAnosbox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ativAnosbox.Location = New System.Drawing.Point(0, 23)
        Me.ativAnosbox.Name = "ativAnosbox"
        Me.ativAnosbox.Path = Nothing
        Me.ativAnosbox.Size = New System.Drawing.Size(318, 190)
        Me.ativAnosbox.TabIndex = 0
        '
        'ativAnosTitulo
        '
        Me.ativAnosTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.ativAnosTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ativAnosTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ativAnosTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ativAnosTitulo.Location = New System.Drawing.Point(0, 0)
        Me.ativAnosTitulo.Name = "ativAnosTitulo"
        Me.ativAnosTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ativAnosTitulo.Size = New System.Drawing.Size(318, 23)
        Me.ativAnosTitulo.TabIndex = 1
        Me.ativAnosTitulo.Text = "Label6"
        Me.ativAnosTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel6.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel6.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel6.Controls.Add(Me.ativAnosbox)
        Me.Panel6.Controls.Add(Me.ativAnosTitulo)
        Me.Panel6.Location = New System.Drawing.Point(335, 459)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(320, 215)
        Me.Panel6.TabIndex = 0
        '
        'propEstruturabox
        '
        Me.propEstruturabox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.propEstruturabox.Location = New System.Drawing.Point(0, 23)
        Me.propEstruturabox.Name = "propEstruturabox"
        Me.propEstruturabox.Path = Nothing
        Me.propEstruturabox.Size = New System.Drawing.Size(318, 190)
        Me.propEstruturabox.TabIndex = 0
        '
        'propEstruturaTitulo
        '
        Me.propEstruturaTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.propEstruturaTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.propEstruturaTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.propEstruturaTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.propEstruturaTitulo.Location = New System.Drawing.Point(0, 0)
        Me.propEstruturaTitulo.Name = "propEstruturaTitulo"
        Me.propEstruturaTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.propEstruturaTitulo.Size = New System.Drawing.Size(318, 23)
        Me.propEstruturaTitulo.TabIndex = 1
        Me.propEstruturaTitulo.Text = "Label7"
        Me.propEstruturaTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel7.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel7.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel7.Controls.Add(Me.propEstruturabox)
        Me.Panel7.Controls.Add(Me.propEstruturaTitulo)
        Me.Panel7.Location = New System.Drawing.Point(5, 683)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(320, 215)
        Me.Panel7.TabIndex = 0
        '
        'ativEstruturabox
        '
        Me.ativEstruturabox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ativEstruturabox.Location = New System.Drawing.Point(0, 23)
        Me.ativEstruturabox.Name = "ativEstruturabox"
        Me.ativEstruturabox.Path = Nothing
        Me.ativEstruturabox.Size = New System.Drawing.Size(318, 190)
        Me.ativEstruturabox.TabIndex = 0
        '
        'ativEstruturaTitulo
        '
        Me.ativEstruturaTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.ativEstruturaTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ativEstruturaTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ativEstruturaTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ativEstruturaTitulo.Location = New System.Drawing.Point(0, 0)
        Me.ativEstruturaTitulo.Name = "ativEstruturaTitulo"
        Me.ativEstruturaTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ativEstruturaTitulo.Size = New System.Drawing.Size(318, 23)
        Me.ativEstruturaTitulo.TabIndex = 1
        Me.ativEstruturaTitulo.Text = "Label8"
        Me.ativEstruturaTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel8.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel8.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel8.Controls.Add(Me.ativEstruturabox)
        Me.Panel8.Controls.Add(Me.ativEstruturaTitulo)
        Me.Panel8.Location = New System.Drawing.Point(335, 683)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(320, 215)
        Me.Panel8.TabIndex = 0
        '
        'propCatbox
        '
        Me.propCatbox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.propCatbox.Location = New System.Drawing.Point(0, 23)
        Me.propCatbox.Name = "propCatbox"
        Me.propCatbox.Path = Nothing
        Me.propCatbox.Size = New System.Drawing.Size(318, 190)
        Me.propCatbox.TabIndex = 0
        '
        'propCatTitulo
        '
        Me.propCatTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.propCatTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.propCatTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.propCatTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.propCatTitulo.Location = New System.Drawing.Point(0, 0)
        Me.propCatTitulo.Name = "propCatTitulo"
        Me.propCatTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.propCatTitulo.Size = New System.Drawing.Size(318, 23)
        Me.propCatTitulo.TabIndex = 1
        Me.propCatTitulo.Text = "Label7"
        Me.propCatTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel9.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel9.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel9.Controls.Add(Me.propCatbox)
        Me.Panel9.Controls.Add(Me.propCatTitulo)
        Me.Panel9.Location = New System.Drawing.Point(5, 908)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(320, 215)
        Me.Panel9.TabIndex = 0
        '
        'ativCatbox
        '
        Me.ativCatbox.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.ativCatbox.Location = New System.Drawing.Point(0, 23)
        Me.ativCatbox.Name = "ativCatbox"
        Me.ativCatbox.Path = Nothing
        Me.ativCatbox.Size = New System.Drawing.Size(318, 190)
        Me.ativCatbox.TabIndex = 0
        '
        'ativCatTitulo
        '
        Me.ativCatTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.ativCatTitulo.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.ativCatTitulo.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ativCatTitulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ativCatTitulo.Location = New System.Drawing.Point(0, 0)
        Me.ativCatTitulo.Name = "ativCatTitulo"
        Me.ativCatTitulo.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.ativCatTitulo.Size = New System.Drawing.Size(318, 23)
        Me.ativCatTitulo.TabIndex = 1
        Me.ativCatTitulo.Text = "Label7"
        Me.ativCatTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(44, Byte), Integer), CType(CType(58, Byte), Integer))
        Me.Panel10.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer)))
        Me.Panel10.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.Panel10.Controls.Add(Me.ativCatbox)
        Me.Panel10.Controls.Add(Me.ativCatTitulo)
        Me.Panel10.Location = New System.Drawing.Point(335, 908)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(320, 215)
        Me.Panel10.TabIndex = 0
        '
        'Generic
        '
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Size = New System.Drawing.Size(676, 1134)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents propPEbox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents propPETitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ativPEbox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents ativPETitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents propAlturabox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents propAlturaTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ativAlturabox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents ativAlturaTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents propAnosbox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents propAnosTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ativAnosbox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents ativAnosTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel6 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents propEstruturabox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents propEstruturaTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel7 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ativEstruturabox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents ativEstruturaTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel8 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents propCatbox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents propCatTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel9 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ativCatbox As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents ativCatTitulo As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel10 As Gizmox.WebGUI.Forms.Panel

End Class
