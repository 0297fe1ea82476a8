<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JImpressoes
    Inherits InovarMais.Core.Web.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the W. Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the W. Form Designer
    'It can be modified using the W. Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PAProposta = New Gizmox.WebGUI.Forms.Panel()
        Me.btExProposta = New Gizmox.WebGUI.Forms.Button()
        Me.btDocProposta = New Gizmox.WebGUI.Forms.Button()
        Me.btPdfProposta = New Gizmox.WebGUI.Forms.Button()
        Me.Label1 = New Gizmox.WebGUI.Forms.Label()
        Me.PAAvaliacao = New Gizmox.WebGUI.Forms.Panel()
        Me.btPdfAvaliacao = New Gizmox.WebGUI.Forms.Button()
        Me.btDocAvaliacao = New Gizmox.WebGUI.Forms.Button()
        Me.btExAvaliacao = New Gizmox.WebGUI.Forms.Button()
        Me.Label2 = New Gizmox.WebGUI.Forms.Label()
        Me.ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        Me.btPdfAvalParticipantes = New Gizmox.WebGUI.Forms.Button()
        Me.btPdfAvalOutros = New Gizmox.WebGUI.Forms.Button()
        Me.btDocAvalOutros = New Gizmox.WebGUI.Forms.Button()
        Me.btExcelAvalOutros = New Gizmox.WebGUI.Forms.Button()
        Me.Panel1 = New Gizmox.WebGUI.Forms.Panel()
        Me.ckbTodas = New Gizmox.WebGUI.Forms.CheckBox()
        Me.Label3 = New Gizmox.WebGUI.Forms.Label()
        Me.PAAvalParticipantes = New Gizmox.WebGUI.Forms.Panel()
        Me.Label4 = New Gizmox.WebGUI.Forms.Label()
        Me.PAAvaliacaoOutros = New Gizmox.WebGUI.Forms.Panel()
        Me.ckbComData = New Gizmox.WebGUI.Forms.CheckBox()
        Me.PAProposta.SuspendLayout()
        Me.PAAvaliacao.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PAAvalParticipantes.SuspendLayout()
        Me.PAAvaliacaoOutros.SuspendLayout()
        Me.SuspendLayout()
        '
        'PAProposta
        '
        Me.PAProposta.Controls.Add(Me.ckbComData)
        Me.PAProposta.Controls.Add(Me.btExProposta)
        Me.PAProposta.Controls.Add(Me.btDocProposta)
        Me.PAProposta.Controls.Add(Me.btPdfProposta)
        Me.PAProposta.Controls.Add(Me.Label1)
        Me.PAProposta.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAProposta.Location = New System.Drawing.Point(0, 25)
        Me.PAProposta.Name = "PAProposta"
        Me.PAProposta.Size = New System.Drawing.Size(339, 30)
        Me.PAProposta.TabIndex = 0
        '
        'btExProposta
        '
        Me.btExProposta.CustomTemplate = "btExcel"
        Me.btExProposta.Location = New System.Drawing.Point(311, 3)
        Me.btExProposta.Name = "btExProposta"
        Me.btExProposta.Size = New System.Drawing.Size(25, 25)
        Me.btExProposta.TabIndex = 1
        Me.btExProposta.Text = "Button3"
        Me.ToolTip1.SetToolTip(Me.btExProposta, "Excel")
        '
        'btDocProposta
        '
        Me.btDocProposta.CustomTemplate = "btWord"
        Me.btDocProposta.Location = New System.Drawing.Point(286, 3)
        Me.btDocProposta.Name = "btDocProposta"
        Me.btDocProposta.Size = New System.Drawing.Size(25, 25)
        Me.btDocProposta.TabIndex = 1
        Me.btDocProposta.Text = "Button2"
        Me.ToolTip1.SetToolTip(Me.btDocProposta, "Word")
        '
        'btPdfProposta
        '
        Me.btPdfProposta.CustomTemplate = "btPdf"
        Me.btPdfProposta.Location = New System.Drawing.Point(261, 3)
        Me.btPdfProposta.Name = "btPdfProposta"
        Me.btPdfProposta.Size = New System.Drawing.Size(25, 25)
        Me.btPdfProposta.TabIndex = 1
        Me.btPdfProposta.Text = "Button1"
        Me.ToolTip1.SetToolTip(Me.btPdfProposta, "PDF")
        '
        'Label1
        '
        Me.Label1.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(116, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Proposta"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAvaliacao
        '
        Me.PAAvaliacao.Controls.Add(Me.btPdfAvaliacao)
        Me.PAAvaliacao.Controls.Add(Me.btDocAvaliacao)
        Me.PAAvaliacao.Controls.Add(Me.btExAvaliacao)
        Me.PAAvaliacao.Controls.Add(Me.Label2)
        Me.PAAvaliacao.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAvaliacao.Location = New System.Drawing.Point(0, 55)
        Me.PAAvaliacao.Name = "PAAvaliacao"
        Me.PAAvaliacao.Size = New System.Drawing.Size(339, 29)
        Me.PAAvaliacao.TabIndex = 0
        '
        'btPdfAvaliacao
        '
        Me.btPdfAvaliacao.CustomTemplate = "btPdfBlock"
        Me.btPdfAvaliacao.Location = New System.Drawing.Point(261, 3)
        Me.btPdfAvaliacao.Name = "btPdfAvaliacao"
        Me.btPdfAvaliacao.Size = New System.Drawing.Size(25, 25)
        Me.btPdfAvaliacao.TabIndex = 1
        Me.btPdfAvaliacao.Text = "Button6"
        Me.ToolTip1.SetToolTip(Me.btPdfAvaliacao, "PDF")
        '
        'btDocAvaliacao
        '
        Me.btDocAvaliacao.CustomTemplate = "btWordBlock"
        Me.btDocAvaliacao.Location = New System.Drawing.Point(286, 3)
        Me.btDocAvaliacao.Name = "btDocAvaliacao"
        Me.btDocAvaliacao.Size = New System.Drawing.Size(25, 25)
        Me.btDocAvaliacao.TabIndex = 1
        Me.btDocAvaliacao.Text = "Button5"
        Me.ToolTip1.SetToolTip(Me.btDocAvaliacao, "Word")
        '
        'btExAvaliacao
        '
        Me.btExAvaliacao.CustomTemplate = "btExcelBlock"
        Me.btExAvaliacao.Location = New System.Drawing.Point(311, 3)
        Me.btExAvaliacao.Name = "btExAvaliacao"
        Me.btExAvaliacao.Size = New System.Drawing.Size(25, 25)
        Me.btExAvaliacao.TabIndex = 1
        Me.btExAvaliacao.Text = "Button4"
        Me.ToolTip1.SetToolTip(Me.btExAvaliacao, "Excel")
        '
        'Label2
        '
        Me.Label2.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(261, 29)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Avaliação"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btPdfAvalParticipantes
        '
        Me.btPdfAvalParticipantes.CustomTemplate = "btPdfBlock"
        Me.btPdfAvalParticipantes.Location = New System.Drawing.Point(261, 3)
        Me.btPdfAvalParticipantes.Name = "btPdfAvalParticipantes"
        Me.btPdfAvalParticipantes.Size = New System.Drawing.Size(25, 25)
        Me.btPdfAvalParticipantes.TabIndex = 1
        Me.btPdfAvalParticipantes.Text = "Button6"
        Me.ToolTip1.SetToolTip(Me.btPdfAvalParticipantes, "PDF")
        '
        'btPdfAvalOutros
        '
        Me.btPdfAvalOutros.CustomTemplate = "btPdfBlock"
        Me.btPdfAvalOutros.Location = New System.Drawing.Point(261, 3)
        Me.btPdfAvalOutros.Name = "btPdfAvalOutros"
        Me.btPdfAvalOutros.Size = New System.Drawing.Size(25, 25)
        Me.btPdfAvalOutros.TabIndex = 1
        Me.btPdfAvalOutros.Text = "Button6"
        Me.ToolTip1.SetToolTip(Me.btPdfAvalOutros, "PDF")
        '
        'btDocAvalOutros
        '
        Me.btDocAvalOutros.CustomTemplate = "btWordBlock"
        Me.btDocAvalOutros.Location = New System.Drawing.Point(286, 3)
        Me.btDocAvalOutros.Name = "btDocAvalOutros"
        Me.btDocAvalOutros.Size = New System.Drawing.Size(25, 25)
        Me.btDocAvalOutros.TabIndex = 1
        Me.btDocAvalOutros.Text = "Button5"
        Me.ToolTip1.SetToolTip(Me.btDocAvalOutros, "Word")
        '
        'btExcelAvalOutros
        '
        Me.btExcelAvalOutros.CustomTemplate = "btExcelBlock"
        Me.btExcelAvalOutros.Location = New System.Drawing.Point(311, 3)
        Me.btExcelAvalOutros.Name = "btExcelAvalOutros"
        Me.btExcelAvalOutros.Size = New System.Drawing.Size(25, 25)
        Me.btExcelAvalOutros.TabIndex = 1
        Me.btExcelAvalOutros.Text = "Button4"
        Me.ToolTip1.SetToolTip(Me.btExcelAvalOutros, "Excel")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ckbTodas)
        Me.Panel1.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(339, 25)
        Me.Panel1.TabIndex = 1
        '
        'ckbTodas
        '
        Me.ckbTodas.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ckbTodas.Dock = Gizmox.WebGUI.Forms.DockStyle.Right
        Me.ckbTodas.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbTodas.Location = New System.Drawing.Point(277, 0)
        Me.ckbTodas.Margin = New Gizmox.WebGUI.Forms.Padding(0, 0, 10, 0)
        Me.ckbTodas.Name = "ckbTodas"
        Me.ckbTodas.Size = New System.Drawing.Size(62, 25)
        Me.ckbTodas.TabIndex = 0
        Me.ckbTodas.Text = "Todas"
        '
        'Label3
        '
        Me.Label3.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(261, 29)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Avaliação participantes"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAvalParticipantes
        '
        Me.PAAvalParticipantes.Controls.Add(Me.btPdfAvalParticipantes)
        Me.PAAvalParticipantes.Controls.Add(Me.Label3)
        Me.PAAvalParticipantes.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAvalParticipantes.Enabled = False
        Me.PAAvalParticipantes.Location = New System.Drawing.Point(0, 84)
        Me.PAAvalParticipantes.Name = "PAAvalParticipantes"
        Me.PAAvalParticipantes.Size = New System.Drawing.Size(339, 29)
        Me.PAAvalParticipantes.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Dock = Gizmox.WebGUI.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(261, 29)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Avaliação (dinamizadores)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PAAvaliacaoOutros
        '
        Me.PAAvaliacaoOutros.Controls.Add(Me.btPdfAvalOutros)
        Me.PAAvaliacaoOutros.Controls.Add(Me.btDocAvalOutros)
        Me.PAAvaliacaoOutros.Controls.Add(Me.btExcelAvalOutros)
        Me.PAAvaliacaoOutros.Controls.Add(Me.Label4)
        Me.PAAvaliacaoOutros.Dock = Gizmox.WebGUI.Forms.DockStyle.Top
        Me.PAAvaliacaoOutros.Location = New System.Drawing.Point(0, 113)
        Me.PAAvaliacaoOutros.Name = "PAAvaliacaoOutros"
        Me.PAAvaliacaoOutros.Size = New System.Drawing.Size(339, 29)
        Me.PAAvaliacaoOutros.TabIndex = 0
        '
        'ckbComData
        '
        Me.ckbComData.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckbComData.Location = New System.Drawing.Point(116, 7)
        Me.ckbComData.Name = "ckbComData"
        Me.ckbComData.Size = New System.Drawing.Size(145, 17)
        Me.ckbComData.TabIndex = 2
        Me.ckbComData.Text = "Com data de aprovação"
        '
        'JImpressoes
        '
        Me.Controls.Add(Me.PAAvaliacaoOutros)
        Me.Controls.Add(Me.PAAvalParticipantes)
        Me.Controls.Add(Me.PAAvaliacao)
        Me.Controls.Add(Me.PAProposta)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedDialog
        Me.Size = New System.Drawing.Size(339, 143)
        Me.Text = " Imprimir"
        Me.PAProposta.ResumeLayout(False)
        Me.PAAvaliacao.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PAAvalParticipantes.ResumeLayout(False)
        Me.PAAvaliacaoOutros.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PAProposta As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btExProposta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btDocProposta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btPdfProposta As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAAvaliacao As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btPdfAvaliacao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btDocAvaliacao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btExAvaliacao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents Panel1 As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ckbTodas As Gizmox.WebGUI.Forms.CheckBox
    Friend WithEvents btPdfAvalParticipantes As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label3 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAAvalParticipantes As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents btPdfAvalOutros As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btDocAvalOutros As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btExcelAvalOutros As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Label4 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents PAAvaliacaoOutros As Gizmox.WebGUI.Forms.Panel
    Friend WithEvents ckbComData As Gizmox.WebGUI.Forms.CheckBox
End Class
