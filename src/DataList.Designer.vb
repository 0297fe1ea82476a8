<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataList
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
        Me.lblLegenda = New Gizmox.WebGUI.Forms.Label()
        Me.btTooltip = New Gizmox.WebGUI.Forms.Panel()
        Me.flowDatas = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.mskData = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.mskInicio = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.mskTermo = New Gizmox.WebGUI.Forms.MaskedTextBox()
        Me.btAddData = New Gizmox.WebGUI.Forms.Button()
        Me.btOpenPicker = New Gizmox.WebGUI.Forms.Button()
        Me.ExtendedToolTip1 = New Gizmox.WebGUI.Forms.ExtendedToolTip()
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.flowDatas.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLegenda
        '
        Me.lblLegenda.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblLegenda.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.lblLegenda.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.FixedSingle
        Me.lblLegenda.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.lblLegenda.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegenda.ForeColor = System.Drawing.Color.Black
        Me.lblLegenda.Location = New System.Drawing.Point(20, 0)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Size = New System.Drawing.Size(915, 24)
        Me.lblLegenda.TabIndex = 0
        Me.lblLegenda.Text = " "
        Me.lblLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btTooltip
        '
        Me.btTooltip.Location = New System.Drawing.Point(0, 0)
        Me.btTooltip.Name = "btTooltip"
        Me.btTooltip.Size = New System.Drawing.Size(15, 15)
        Me.btTooltip.TabIndex = 7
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
        Me.flowDatas.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.flowDatas.Location = New System.Drawing.Point(20, 30)
        Me.flowDatas.Name = "flowDatas"
        Me.flowDatas.Size = New System.Drawing.Size(915, 75)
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
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.flowDatas, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLegenda, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btTooltip, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(935, 105)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'DataList
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Size = New System.Drawing.Size(947, 115)
        Me.flowDatas.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLegenda As Gizmox.WebGUI.Forms.Label
    Friend WithEvents btTooltip As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents flowDatas As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents ExtendedToolTip1 As Gizmox.WebGUI.Forms.ExtendedToolTip
    Friend WithEvents mskData As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents btAddData As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btOpenPicker As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskInicio As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskTermo As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel

End Class
