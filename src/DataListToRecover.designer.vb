<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataListToRecover
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.FlowLayoutPanel1 = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.lblLegenda = New Gizmox.WebGUI.Forms.Label()
        Me.flowDatas = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.mskData = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.mskInicio = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.mskTermo = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.btAddData = New Gizmox.WebGUI.Forms.Button()
        Me.btOpenPicker = New Gizmox.WebGUI.Forms.Button()
        Me.ExtendedToolTip1 = New Gizmox.WebGUI.Forms.ExtendedToolTip()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.flowDatas.SuspendLayout()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.lblLegenda)
        Me.FlowLayoutPanel1.Controls.Add(Me.flowDatas)
        Me.FlowLayoutPanel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(947, 74)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'lblLegenda
        '
        Me.lblLegenda.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblLegenda.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.lblLegenda.ForeColor = System.Drawing.Color.Black
        Me.lblLegenda.Location = New System.Drawing.Point(0, 0)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Padding = New Gizmox.WebGUI.Forms.Padding(0, 0, 5, 0)
        Me.lblLegenda.Size = New System.Drawing.Size(87, 72)
        Me.lblLegenda.TabIndex = 0
        Me.lblLegenda.Text = " Datas"
        Me.lblLegenda.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'flowDatas
        '
        Me.flowDatas.AutoScroll = True
        Me.flowDatas.Controls.Add(Me.mskData)
        Me.flowDatas.Controls.Add(Me.Label2)
        Me.flowDatas.Controls.Add(Me.mskInicio)
        Me.flowDatas.Controls.Add(Me.Label1)
        Me.flowDatas.Controls.Add(Me.mskTermo)
        Me.flowDatas.Controls.Add(Me.btAddData)
        Me.flowDatas.Controls.Add(Me.btOpenPicker)
        Me.flowDatas.Location = New System.Drawing.Point(111, 1)
        Me.flowDatas.Margin = New Gizmox.WebGUI.Forms.Padding(0, 1, 0, 0)
        Me.flowDatas.Name = "flowDatas"
        Me.flowDatas.Size = New System.Drawing.Size(860, 73)
        Me.flowDatas.TabIndex = 0
        '
        'mskData
        '
        Me.mskData.CustomStyle = "Masked"
        Me.mskData.Location = New System.Drawing.Point(0, 0)
        Me.mskData.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.mskData.Mask = "##-##-####"
        Me.mskData.Name = "mskData"
        Me.mskData.Size = New System.Drawing.Size(80, 20)
        Me.mskData.TabIndex = 1
        Me.mskData.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(80, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "das"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mskInicio
        '
        Me.mskInicio.CustomStyle = "Masked"
        Me.mskInicio.Location = New System.Drawing.Point(110, 0)
        Me.mskInicio.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.mskInicio.Mask = "##:##"
        Me.mskInicio.Name = "mskInicio"
        Me.mskInicio.Size = New System.Drawing.Size(36, 20)
        Me.mskInicio.TabIndex = 1
        Me.mskInicio.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(146, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "às"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mskTermo
        '
        Me.mskTermo.CustomStyle = "Masked"
        Me.mskTermo.Location = New System.Drawing.Point(176, 0)
        Me.mskTermo.Margin = New Gizmox.WebGUI.Forms.Padding(0)
        Me.mskTermo.Mask = "##:##"
        Me.mskTermo.Name = "mskTermo"
        Me.mskTermo.Size = New System.Drawing.Size(36, 20)
        Me.mskTermo.TabIndex = 1
        Me.mskTermo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'btAddData
        '
        Me.btAddData.CustomTemplate = "btFuncionalidade"
        Me.btAddData.Location = New System.Drawing.Point(217, 0)
        Me.btAddData.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.btAddData.Name = "btAddData"
        Me.btAddData.Size = New System.Drawing.Size(100, 23)
        Me.btAddData.TabIndex = 0
        Me.btAddData.Text = "Adicionar"
        '
        'btOpenPicker
        '
        Me.btOpenPicker.CustomTemplate = "btCalender"
        Me.btOpenPicker.Location = New System.Drawing.Point(322, 0)
        Me.btOpenPicker.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)
        Me.btOpenPicker.Name = "btOpenPicker"
        Me.btOpenPicker.Size = New System.Drawing.Size(23, 23)
        Me.btOpenPicker.TabIndex = 0
        Me.btOpenPicker.Text = "Button2"
        '
        'DataListToRecover
        '
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Size = New System.Drawing.Size(947, 74)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.flowDatas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FlowLayoutPanel1 As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents lblLegenda As Gizmox.WebGUI.Forms.Label
    Friend WithEvents flowDatas As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents ExtendedToolTip1 As Gizmox.WebGUI.Forms.ExtendedToolTip
    Friend WithEvents mskData As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents btAddData As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btOpenPicker As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskInicio As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskTermo As Gizmox.WebGUI.Forms.MaskedTextBox
End Class
