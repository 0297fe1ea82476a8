<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListCheckBoxsWithSearch
    Inherits InovarMais.Core.Web.UserControlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the WebGUI Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the WebGUI Form Designer
    'It can be modified using the WebGUI Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLegenda = New Gizmox.WebGUI.Forms.Label()
        Me.btTooltip = New Gizmox.WebGUI.Forms.Panel()
        Me.cbxlDados = New Gizmox.WebGUI.Forms.ListView()
        Me.ColumnHeader1 = New Gizmox.WebGUI.Forms.ColumnHeader()
        Me.btPesquisa = New Gizmox.WebGUI.Forms.Button()
        Me.txtPesquisa = New Gizmox.WebGUI.Forms.WatermarkTextBox()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.ExtendedToolTip1 = New Gizmox.WebGUI.Forms.ExtendedToolTip()
        Me.TableLayoutPanel1 = New Gizmox.WebGUI.Forms.TableLayoutPanel()
        Me.Panel2 = New Gizmox.WebGUI.Forms.Panel()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLegenda
        '
        Me.lblLegenda.BorderColor = New Gizmox.WebGUI.Forms.BorderColor(CType(Color.Black, System.Drawing.Color))
        Me.lblLegenda.BorderStyle = Gizmox.WebGUI.Forms.BorderStyle.Solid
        Me.lblLegenda.BorderWidth = New Gizmox.WebGUI.Forms.BorderWidth(0, 0, 0, 1)
        Me.lblLegenda.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.lblLegenda.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLegenda.Location = New System.Drawing.Point(20, 0)
        Me.lblLegenda.Name = "lblLegenda"
        Me.lblLegenda.Size = New System.Drawing.Size(434, 25)
        Me.lblLegenda.TabIndex = 0
        Me.lblLegenda.Text = "Label1"
        Me.lblLegenda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btTooltip
        '
        Me.btTooltip.Location = New System.Drawing.Point(0, 5)
        Me.btTooltip.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 0, 0)
        Me.btTooltip.Name = "btTooltip"
        Me.btTooltip.Size = New System.Drawing.Size(15, 15)
        Me.btTooltip.TabIndex = 7
        '
        'cbxlDados
        '
        Me.cbxlDados.CheckBoxes = True
        Me.cbxlDados.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.cbxlDados.DataMember = Nothing
        Me.cbxlDados.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.cbxlDados.HeaderStyle = Gizmox.WebGUI.Forms.ColumnHeaderStyle.None
        Me.cbxlDados.Location = New System.Drawing.Point(20, 55)
        Me.cbxlDados.Name = "cbxlDados"
        Me.cbxlDados.RightToLeft = Gizmox.WebGUI.Forms.RightToLeft.No
        Me.cbxlDados.Size = New System.Drawing.Size(434, 135)
        Me.cbxlDados.TabIndex = 5
        Me.cbxlDados.UseInternalPaging = True
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Type = Gizmox.WebGUI.Forms.ListViewColumnType.SCRIPT
        Me.ColumnHeader1.Width = 590
        '
        'btPesquisa
        '
        Me.btPesquisa.CustomTemplate = "btSearch"
        Me.btPesquisa.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.btPesquisa.Location = New System.Drawing.Point(409, 0)
        Me.btPesquisa.Name = "btPesquisa"
        Me.btPesquisa.Size = New System.Drawing.Size(25, 25)
        Me.btPesquisa.TabIndex = 7
        Me.btPesquisa.Text = "Button1"
        '
        'txtPesquisa
        '
        Me.txtPesquisa.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.txtPesquisa.CustomStyle = "Watermark"
        Me.txtPesquisa.Font = New System.Drawing.Font("Trebuchet MS", 8.25!)
        Me.txtPesquisa.Location = New System.Drawing.Point(0, 3)
        Me.txtPesquisa.Message = "Pesquisa"
        Me.txtPesquisa.Name = "txtPesquisa"
        Me.txtPesquisa.Size = New System.Drawing.Size(403, 20)
        Me.txtPesquisa.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BorderColor = Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New Gizmox.WebGUI.Forms.ColumnStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cbxlDados, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btTooltip, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLegenda, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New Gizmox.WebGUI.Forms.RowStyle(Gizmox.WebGUI.Forms.SizeType.Absolute, 135.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(454, 190)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btPesquisa)
        Me.Panel2.Controls.Add(Me.txtPesquisa)
        Me.Panel2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(20, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(434, 25)
        Me.Panel2.TabIndex = 0
        '
        'ListCheckBoxsWithSearch
        '
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Size = New System.Drawing.Size(465, 200)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLegenda As Gizmox.WebGUI.Forms.Label
    Friend WithEvents cbxlDados As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents ColumnHeader1 As Gizmox.WebGUI.Forms.ColumnHeader
    Friend WithEvents txtPesquisa As Gizmox.WebGUI.Forms.WatermarkTextBox
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents btPesquisa As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btTooltip As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ExtendedToolTip1 As Gizmox.WebGUI.Forms.ExtendedToolTip
    Friend WithEvents TableLayoutPanel1 As Gizmox.WebGUI.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As Gizmox.WebGUI.Forms.Panel

End Class
