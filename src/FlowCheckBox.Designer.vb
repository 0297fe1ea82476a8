<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlowCheckBox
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
        Me.lblLegenda = New Gizmox.WebGUI.Forms.Label()
        Me.btTooltip = New Gizmox.WebGUI.Forms.Panel()
        Me.PAContent = New Gizmox.WebGUI.Forms.FlowLayoutPanel()
        Me.ExtendedToolTip1 = New Gizmox.WebGUI.Forms.ExtendedToolTip()
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.SuspendLayout()
        '
        'lblLegenda
        '
        Me.lblLegenda.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.lblLegenda.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(System.Drawing.Color.Black)
        Me.lblLegenda.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.lblLegenda.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.lblLegenda.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegenda.Location = New System.Drawing.Point(20, 0)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Size = New System.Drawing.Size(610, 25)
        Me.lblLegenda.TabIndex = 0
        Me.lblLegenda.Text = "Label1"
        Me.lblLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btTooltip
        '
        Me.btTooltip.Location = New System.Drawing.Point(0, 0)
        Me.btTooltip.Name = "btTooltip"
        Me.btTooltip.Size = New System.Drawing.Size(15, 15)
        Me.btTooltip.TabIndex = 7
        '
        'PAContent
        '
        Me.PAContent.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.PAContent.AutoScroll = True
        Me.PAContent.Location = New System.Drawing.Point(20, 30)
        Me.PAContent.Name = "PAContent"
        Me.PAContent.Size = New System.Drawing.Size(610, 50)
        Me.PAContent.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.PAContent, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btTooltip, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLegenda, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(630, 80)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'FlowCheckBox
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Size = New System.Drawing.Size(640, 90)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblLegenda As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAContent As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents btTooltip As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ExtendedToolTip1 As Gizmox.WebGUI.Forms.ExtendedToolTip
    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel
End Class
