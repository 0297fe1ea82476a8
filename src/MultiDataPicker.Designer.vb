<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiDataPicker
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
        Me.MonthCalendar1 = New Gizmox.WebGUI.Forms.MonthCalendar
        Me.mskData = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button
        Me.btnAdicionaOpcao = New Gizmox.WebGUI.Forms.Button
        Me.Button1 = New Gizmox.WebGUI.Forms.Button
        Me.Button2 = New Gizmox.WebGUI.Forms.Button
        Me.flowDatas = New Gizmox.WebGUI.Forms.FlowLayoutPanel
        Me.Label2 = New Gizmox.WebGUI.Forms.Label
        Me.mskInicio = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.Label1 = New Gizmox.WebGUI.Forms.Label
        Me.mskTermo = New Gizmox.WebGUI.Forms.MaskedTextBox
        Me.SuspendLayout()
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(10, 10)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.Size = New System.Drawing.Size(227, 162)
        Me.MonthCalendar1.TabIndex = 0
        Me.MonthCalendar1.TodayDate = New Date(2016, 10, 3, 0, 0, 0, 0)
        Me.MonthCalendar1.Value = New Date(2016, 10, 3, 0, 0, 0, 0)
        '
        'mskData
        '
        Me.mskData.CustomStyle = "Masked"
        Me.mskData.Location = New System.Drawing.Point(13, 175)
        Me.mskData.Mask = "##-##-####"
        Me.mskData.Name = "mskData"
        Me.mskData.Size = New System.Drawing.Size(87, 20)
        Me.mskData.TabIndex = 1
        Me.mskData.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'btnGravar
        '
        Me.btnGravar.CustomTemplate = "btGuardarText"
        Me.btnGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Location = New System.Drawing.Point(209, 339)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(100, 23)
        Me.btnGravar.TabIndex = 10
        Me.btnGravar.Text = "Guardar"
        '
        'btnAdicionaOpcao
        '
        Me.btnAdicionaOpcao.CustomTemplate = "btFuncionalidade"
        Me.btnAdicionaOpcao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionaOpcao.Location = New System.Drawing.Point(202, -61)
        Me.btnAdicionaOpcao.Name = "btnAdicionaOpcao"
        Me.btnAdicionaOpcao.Size = New System.Drawing.Size(90, 23)
        Me.btnAdicionaOpcao.TabIndex = 10
        Me.btnAdicionaOpcao.Text = "Adicionar "
        '
        'Button1
        '
        Me.Button1.CustomTemplate = "btFuncionalidade"
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(10, 201)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(227, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Adicionar "
        '
        'Button2
        '
        Me.Button2.CustomTemplate = "btGuardarText"
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(402, 201)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 23)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Guardar"
        '
        'flowDatas
        '
        Me.flowDatas.AutoScroll = True
        Me.flowDatas.BackColor = System.Drawing.Color.Gainsboro
        Me.flowDatas.Location = New System.Drawing.Point(242, 10)
        Me.flowDatas.Name = "flowDatas"
        Me.flowDatas.Size = New System.Drawing.Size(260, 184)
        Me.flowDatas.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(108, 176)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "das"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mskInicio
        '
        Me.mskInicio.CustomStyle = "Masked"
        Me.mskInicio.Location = New System.Drawing.Point(136, 175)
        Me.mskInicio.Margin = New Gizmox.WebGUI.Forms.Padding(0, 1, 0, 0)
        Me.mskInicio.Mask = "##:##"
        Me.mskInicio.Name = "mskInicio"
        Me.mskInicio.Size = New System.Drawing.Size(36, 20)
        Me.mskInicio.TabIndex = 1
        Me.mskInicio.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(175, 176)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "às"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mskTermo
        '
        Me.mskTermo.CustomStyle = "Masked"
        Me.mskTermo.Location = New System.Drawing.Point(199, 175)
        Me.mskTermo.Margin = New Gizmox.WebGUI.Forms.Padding(0, 1, 0, 0)
        Me.mskTermo.Mask = "##:##"
        Me.mskTermo.Name = "mskTermo"
        Me.mskTermo.Size = New System.Drawing.Size(36, 20)
        Me.mskTermo.TabIndex = 1
        Me.mskTermo.TextAlign = Gizmox.WebGUI.Forms.HorizontalAlignment.Center
        '
        'MultiDataPicker
        '
        Me.Controls.Add(Me.mskTermo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.mskInicio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.flowDatas)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnAdicionaOpcao)
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.mskData)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(511, 233)
        Me.Text = "Datas"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MonthCalendar1 As Gizmox.WebGUI.Forms.MonthCalendar
    Friend WithEvents mskData As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btnAdicionaOpcao As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Button1 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents Button2 As Gizmox.WebGUI.Forms.Button
    Friend WithEvents flowDatas As Gizmox.WebGUI.Forms.FlowLayoutPanel
    Friend WithEvents Label2 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskInicio As Gizmox.WebGUI.Forms.MaskedTextBox
    Friend WithEvents Label1 As Gizmox.WebGUI.Forms.Label
    Friend WithEvents mskTermo As Gizmox.WebGUI.Forms.MaskedTextBox
End Class
