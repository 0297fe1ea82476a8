<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dashboard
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
        Me.lblDevolvidas = New Gizmox.WebGUI.Forms.Label()
        Me.Label7 = New Gizmox.WebGUI.Forms.Label()
        Me.PARecusadas = New Gizmox.WebGUI.Forms.Panel()
        Me.lblValidadas = New Gizmox.WebGUI.Forms.Label()
        Me.Label5 = New Gizmox.WebGUI.Forms.Label()
        Me.PAAprovadas = New Gizmox.WebGUI.Forms.Panel()
        Me.lblSubmetidas = New Gizmox.WebGUI.Forms.Label()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.PASubmetidas = New Gizmox.WebGUI.Forms.Panel()
        Me.lblAprovadas = New Gizmox.WebGUI.Forms.Label()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel8 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblRealizadas = New Gizmox.WebGUI.Forms.Label()
        Me.Label18 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel7 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblCanceladas = New Gizmox.WebGUI.Forms.Label()
        Me.Label16 = New Gizmox.WebGUI.Forms.Label()
        Me.lblAtividades = New Gizmox.WebGUI.Forms.Label()
        Me.Label9 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel3 = New Gizmox.WebGUI.Forms.Panel()
        Me.lblProposta = New Gizmox.WebGUI.Forms.Label()
        Me.Label11 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel4 = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContent = New Gizmox.WebGUI.Forms.Panel()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.AspPageBox1 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label6 = New Gizmox.WebGUI.Forms.Label()
        Me.AspPageBox2 = New Gizmox.WebGUI.Forms.Hosts.AspPageBox()
        Me.Label8 = New Gizmox.WebGUI.Forms.Label()
        Me.Panel5 = New Gizmox.WebGUI.Forms.Panel()
        Me.Label12 = New Gizmox.WebGUI.Forms.Label()
        Me.Label10 = New Gizmox.WebGUI.Forms.Label()
        Me.PARecusadas.SuspendLayout()
        Me.PAAprovadas.SuspendLayout()
        Me.PASubmetidas.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDevolvidas
        '
        Me.lblDevolvidas.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(34, Byte), Integer))
        Me.lblDevolvidas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblDevolvidas.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevolvidas.ForeColor = System.Drawing.Color.White
        Me.lblDevolvidas.Location = New System.Drawing.Point(0, 30)
        Me.lblDevolvidas.Name = "lblDevolvidas"
        Me.lblDevolvidas.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblDevolvidas.Size = New System.Drawing.Size(92, 41)
        Me.lblDevolvidas.TabIndex = 8
        Me.lblDevolvidas.Text = "..."
        Me.lblDevolvidas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(211, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label7.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label7.Size = New System.Drawing.Size(92, 30)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Devolvidas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PARecusadas
        '
        Me.PARecusadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(18, Byte), Integer))
        Me.PARecusadas.Controls.Add(Me.lblDevolvidas)
        Me.PARecusadas.Controls.Add(Me.Label7)
        Me.PARecusadas.Location = New System.Drawing.Point(320, 31)
        Me.PARecusadas.Name = "PARecusadas"
        Me.PARecusadas.Size = New System.Drawing.Size(92, 71)
        Me.PARecusadas.TabIndex = 7
        '
        'lblValidadas
        '
        Me.lblValidadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.lblValidadas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblValidadas.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValidadas.ForeColor = System.Drawing.Color.White
        Me.lblValidadas.Location = New System.Drawing.Point(0, 30)
        Me.lblValidadas.Name = "lblValidadas"
        Me.lblValidadas.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblValidadas.Size = New System.Drawing.Size(92, 41)
        Me.lblValidadas.TabIndex = 8
        Me.lblValidadas.Text = "..."
        Me.lblValidadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(174, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.Label5.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label5.Size = New System.Drawing.Size(92, 30)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Validadas"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PAAprovadas
        '
        Me.PAAprovadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(16, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(24, Byte), Integer))
        Me.PAAprovadas.Controls.Add(Me.lblValidadas)
        Me.PAAprovadas.Controls.Add(Me.Label5)
        Me.PAAprovadas.Location = New System.Drawing.Point(223, 31)
        Me.PAAprovadas.Name = "PAAprovadas"
        Me.PAAprovadas.Size = New System.Drawing.Size(92, 71)
        Me.PAAprovadas.TabIndex = 7
        '
        'lblSubmetidas
        '
        Me.lblSubmetidas.BackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(182, Byte), Integer))
        Me.lblSubmetidas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblSubmetidas.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubmetidas.ForeColor = System.Drawing.Color.White
        Me.lblSubmetidas.Location = New System.Drawing.Point(0, 30)
        Me.lblSubmetidas.Name = "lblSubmetidas"
        Me.lblSubmetidas.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblSubmetidas.Size = New System.Drawing.Size(92, 41)
        Me.lblSubmetidas.TabIndex = 8
        Me.lblSubmetidas.Text = "..."
        Me.lblSubmetidas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(142, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(173, Byte), Integer))
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label2.Size = New System.Drawing.Size(92, 30)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Submetidas"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PASubmetidas
        '
        Me.PASubmetidas.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PASubmetidas.Controls.Add(Me.lblSubmetidas)
        Me.PASubmetidas.Controls.Add(Me.Label2)
        Me.PASubmetidas.Location = New System.Drawing.Point(126, 31)
        Me.PASubmetidas.Name = "PASubmetidas"
        Me.PASubmetidas.Size = New System.Drawing.Size(92, 71)
        Me.PASubmetidas.TabIndex = 7
        '
        'lblAprovadas
        '
        Me.lblAprovadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(52, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.lblAprovadas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblAprovadas.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAprovadas.ForeColor = System.Drawing.Color.White
        Me.lblAprovadas.Location = New System.Drawing.Point(0, 30)
        Me.lblAprovadas.Name = "lblAprovadas"
        Me.lblAprovadas.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblAprovadas.Size = New System.Drawing.Size(92, 41)
        Me.lblAprovadas.TabIndex = 8
        Me.lblAprovadas.Text = "..."
        Me.lblAprovadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.Label4.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label4.Size = New System.Drawing.Size(92, 30)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Aprovadas"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(18, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lblAprovadas)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(417, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(92, 71)
        Me.Panel1.TabIndex = 7
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(18, Byte), Integer))
        Me.Panel8.Controls.Add(Me.lblRealizadas)
        Me.Panel8.Controls.Add(Me.Label18)
        Me.Panel8.Location = New System.Drawing.Point(789, 31)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(92, 71)
        Me.Panel8.TabIndex = 7
        '
        'lblRealizadas
        '
        Me.lblRealizadas.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblRealizadas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblRealizadas.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRealizadas.ForeColor = System.Drawing.Color.White
        Me.lblRealizadas.Location = New System.Drawing.Point(0, 30)
        Me.lblRealizadas.Name = "lblRealizadas"
        Me.lblRealizadas.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblRealizadas.Size = New System.Drawing.Size(92, 41)
        Me.lblRealizadas.TabIndex = 8
        Me.lblRealizadas.Text = "..."
        Me.lblRealizadas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(22, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(133, Byte), Integer))
        Me.Label18.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label18.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label18.Size = New System.Drawing.Size(92, 30)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Realizadas"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(18, Byte), Integer))
        Me.Panel7.Controls.Add(Me.lblCanceladas)
        Me.Panel7.Controls.Add(Me.Label16)
        Me.Panel7.Location = New System.Drawing.Point(692, 31)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(92, 71)
        Me.Panel7.TabIndex = 7
        '
        'lblCanceladas
        '
        Me.lblCanceladas.BackColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblCanceladas.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblCanceladas.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCanceladas.ForeColor = System.Drawing.Color.White
        Me.lblCanceladas.Location = New System.Drawing.Point(0, 30)
        Me.lblCanceladas.Name = "lblCanceladas"
        Me.lblCanceladas.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblCanceladas.Size = New System.Drawing.Size(92, 41)
        Me.lblCanceladas.TabIndex = 8
        Me.lblCanceladas.Text = "..."
        Me.lblCanceladas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(57, Byte), Integer), CType(CType(43, Byte), Integer))
        Me.Label16.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label16.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label16.Size = New System.Drawing.Size(92, 30)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Canceladas"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAtividades
        '
        Me.lblAtividades.BackColor = System.Drawing.Color.FromArgb(CType(CType(149, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.lblAtividades.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblAtividades.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAtividades.ForeColor = System.Drawing.Color.White
        Me.lblAtividades.Location = New System.Drawing.Point(0, 30)
        Me.lblAtividades.Name = "lblAtividades"
        Me.lblAtividades.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblAtividades.Size = New System.Drawing.Size(92, 41)
        Me.lblAtividades.TabIndex = 8
        Me.lblAtividades.Text = "..."
        Me.lblAtividades.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.Label9.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label9.Size = New System.Drawing.Size(92, 30)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Atividades"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel3.Controls.Add(Me.lblAtividades)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Location = New System.Drawing.Point(585, 31)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(92, 71)
        Me.Panel3.TabIndex = 7
        '
        'lblProposta
        '
        Me.lblProposta.BackColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(196, Byte), Integer), CType(CType(15, Byte), Integer))
        Me.lblProposta.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblProposta.Font = New System.Drawing.Font("Trebuchet MS", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProposta.ForeColor = System.Drawing.Color.White
        Me.lblProposta.Location = New System.Drawing.Point(0, 30)
        Me.lblProposta.Name = "lblProposta"
        Me.lblProposta.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblProposta.Size = New System.Drawing.Size(92, 41)
        Me.lblProposta.TabIndex = 8
        Me.lblProposta.Text = "..."
        Me.lblProposta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(18, Byte), Integer))
        Me.Label11.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.Label11.Size = New System.Drawing.Size(92, 30)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "Propostas"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel4.Controls.Add(Me.lblProposta)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Location = New System.Drawing.Point(19, 31)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(92, 71)
        Me.Panel4.TabIndex = 7
        '
        'PAContent
        '
        Me.PAContent.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.PAContent.AutoScroll = True
        Me.PAContent.Location = New System.Drawing.Point(9, 130)
        Me.PAContent.Name = "PAContent"
        Me.PAContent.Size = New System.Drawing.Size(676, 459)
        Me.PAContent.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(9, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Panorama global do PAA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Cursor = Gizmox.WebGUI.Forms.Cursors.Hand
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(875, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "X"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'AspPageBox1
        '
        Me.AspPageBox1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox1.Location = New System.Drawing.Point(0, 23)
        Me.AspPageBox1.Name = "AspPageBox1"
        Me.AspPageBox1.Path = Nothing
        Me.AspPageBox1.Size = New System.Drawing.Size(245, 196)
        Me.AspPageBox1.TabIndex = 10
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.AspPageBox1)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Location = New System.Drawing.Point(690, 140)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(191, 214)
        Me.Panel2.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Label6.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(191, 23)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AspPageBox2
        '
        Me.AspPageBox2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.AspPageBox2.Location = New System.Drawing.Point(0, 23)
        Me.AspPageBox2.Name = "AspPageBox2"
        Me.AspPageBox2.Path = Nothing
        Me.AspPageBox2.Size = New System.Drawing.Size(245, 197)
        Me.AspPageBox2.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(56, Byte), Integer), CType(CType(73, Byte), Integer))
        Me.Label8.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Trebuchet MS", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label8.Size = New System.Drawing.Size(191, 23)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Left), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.Panel5.Controls.Add(Me.AspPageBox2)
        Me.Panel5.Controls.Add(Me.Label8)
        Me.Panel5.Location = New System.Drawing.Point(690, 365)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(191, 214)
        Me.Panel5.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(9, 104)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(328, 23)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Propostas"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(355, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(328, 23)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Atividades"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Dashboard
        '
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Black
        Me.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Fixed3D
        Me.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PAContent)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.PARecusadas)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.PAAprovadas)
        Me.Controls.Add(Me.PASubmetidas)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.None
        Me.Size = New System.Drawing.Size(901, 600)
        Me.Text = "Dashboard"
        Me.PARecusadas.ResumeLayout(False)
        Me.PAAprovadas.ResumeLayout(False)
        Me.PASubmetidas.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDevolvidas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label7 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PARecusadas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblValidadas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label5 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAAprovadas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblSubmetidas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PASubmetidas As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblAprovadas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Panel8 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblRealizadas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label18 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel7 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblCanceladas As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label16 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents lblAtividades As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label9 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel3 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents lblProposta As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label11 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel4 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents PAContent As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents AspPageBox1 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label6 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents AspPageBox2 As Gizmox.WebGUI.Forms.Hosts.AspPageBox
    Friend WithEvents Label8 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Panel5 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents Label12 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents Label10 As Gizmox.WebGUI.Forms.Label
End Class
