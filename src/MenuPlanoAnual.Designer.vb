<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MenuPlanoAnual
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
        Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
        DG = New Gizmox.WebGUI.Forms.DataGridView()
        dgtAlert = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtPlano = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtAno = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        dgtAceitaPropostas = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        dgtAceitaAvaliacoes = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        dgtDisponivelParaConsulta = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        dgtEnviarNotificacoes = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        dgtPE = New Gizmox.WebGUI.Forms.DataGridViewButtonColumn()
        dgtAnexos = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        dgtEditar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        dgtImprimir = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        imgPeriodo = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        dgtApagar = New Gizmox.WebGUI.Forms.DataGridViewImageColumn()
        dgtScroll = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
        btnGuardar = New Gizmox.WebGUI.Forms.Button()
        btnAnosLetivos = New Gizmox.WebGUI.Forms.Button()
        ToolTip1 = New Gizmox.WebGUI.Forms.ToolTip()
        btPlurianuais = New Gizmox.WebGUI.Forms.Button()
        btEquipas = New Gizmox.WebGUI.Forms.Button()
        btLog = New Gizmox.WebGUI.Forms.Button()
        btMotivos = New Gizmox.WebGUI.Forms.Button()
        dgtDisponivelCalendario = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
        CType(DG, System.ComponentModel.ISupportInitialize).BeginInit()
        MyBase.SuspendLayout()
        '
        'DG
        '
        DG.AllowUserToAddRows = False
        DG.AllowUserToDeleteRows = False
        DG.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Bottom) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right, Gizmox.WebGUI.Forms.AnchorStyles)
        DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {dgtAlert, dgtPlano, dgtAno, dgtAceitaPropostas, dgtAceitaAvaliacoes, dgtDisponivelParaConsulta, dgtDisponivelCalendario, dgtEnviarNotificacoes, dgtPE, dgtAnexos, dgtEditar, dgtImprimir, imgPeriodo, dgtApagar, dgtScroll})
        DG.Location = New System.Drawing.Point(10, 43)
        DG.Name = "DG"
        DG.RowHeadersVisible = False
        DG.Size = New System.Drawing.Size(730, 284)
        DG.TabIndex = 0
        '
        'dgtAlert
        '
        dgtAlert.DefaultCellStyle = DataGridViewCellStyle1
        dgtAlert.HeaderText = " "
        dgtAlert.Name = "dgtAlert"
        dgtAlert.ReadOnly = True
        dgtAlert.Width = 10
        '
        'dgtPlano
        '
        dgtPlano.DefaultCellStyle = DataGridViewCellStyle2
        dgtPlano.HeaderText = "Nome do plano"
        dgtPlano.Name = "dgtPlano"
        dgtPlano.Width = 137
        '
        'dgtAno
        '
        DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
        dgtAno.DefaultCellStyle = DataGridViewCellStyle3
        dgtAno.HeaderText = "Ano letivo"
        dgtAno.Name = "dgtAno"
        dgtAno.ReadOnly = True
        dgtAno.Width = 80
        '
        'dgtAceitaPropostas
        '
        DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = False
        dgtAceitaPropostas.DefaultCellStyle = DataGridViewCellStyle4
        dgtAceitaPropostas.HeaderText = "Aceita propostas"
        dgtAceitaPropostas.Name = "dgtAceitaPropostas"
        dgtAceitaPropostas.Width = 105
        '
        'dgtAceitaAvaliacoes
        '
        DataGridViewCellStyle5.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = False
        dgtAceitaAvaliacoes.DefaultCellStyle = DataGridViewCellStyle5
        dgtAceitaAvaliacoes.HeaderText = "Aceita avaliações"
        dgtAceitaAvaliacoes.Name = "dgtAceitaAvaliacoes"
        dgtAceitaAvaliacoes.Width = 110
        '
        'dgtDisponivelParaConsulta
        '
        DataGridViewCellStyle6.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = False
        dgtDisponivelParaConsulta.DefaultCellStyle = DataGridViewCellStyle6
        dgtDisponivelParaConsulta.HeaderText = "Disponível para consulta"
        dgtDisponivelParaConsulta.Name = "dgtDisponivelParaConsulta"
        dgtDisponivelParaConsulta.Width = 150
        '
        'dgtEnviarNotificacoes
        '
        DataGridViewCellStyle7.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = False
        dgtEnviarNotificacoes.DefaultCellStyle = DataGridViewCellStyle7
        dgtEnviarNotificacoes.HeaderText = "Enviar notificações"
        dgtEnviarNotificacoes.Name = "dgtEnviarNotificacoes"
        dgtEnviarNotificacoes.Width = 120
        '
        'dgtPE
        '
        dgtPE.HeaderText = " "
        dgtPE.Name = "dgtPE"
        dgtPE.Width = 50
        '
        'dgtAnexos
        '
        DataGridViewCellStyle8.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = Nothing
        dgtAnexos.DefaultCellStyle = DataGridViewCellStyle8
        dgtAnexos.HeaderText = " "
        dgtAnexos.Name = "dgtAnexos"
        dgtAnexos.ToolTipText = "Anexos"
        dgtAnexos.Width = 26
        '
        'dgtEditar
        '
        DataGridViewCellStyle9.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.NullValue = Nothing
        dgtEditar.DefaultCellStyle = DataGridViewCellStyle9
        dgtEditar.HeaderText = " "
        dgtEditar.Name = "dgtEditar"
        dgtEditar.ToolTipText = "Redigir plano"
        dgtEditar.Width = 20
        '
        'dgtImprimir
        '
        DataGridViewCellStyle10.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.NullValue = Nothing
        dgtImprimir.DefaultCellStyle = DataGridViewCellStyle10
        dgtImprimir.HeaderText = " "
        dgtImprimir.Name = "dgtImprimir"
        dgtImprimir.ToolTipText = "Imprimir"
        dgtImprimir.Width = 20
        '
        'imgPeriodo
        '
        DataGridViewCellStyle11.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = Nothing
        imgPeriodo.DefaultCellStyle = DataGridViewCellStyle11
        imgPeriodo.HeaderText = " "
        imgPeriodo.Name = "imgPeriodo"
        imgPeriodo.ToolTipText = "Calendário escolar"
        imgPeriodo.Width = 20
        '
        'dgtApagar
        '
        DataGridViewCellStyle12.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = Nothing
        dgtApagar.DefaultCellStyle = DataGridViewCellStyle12
        dgtApagar.HeaderText = " "
        dgtApagar.Name = "dgtApagar"
        dgtApagar.ToolTipText = "Remover"
        dgtApagar.Width = 20
        '
        'dgtScroll
        '
        dgtScroll.DefaultCellStyle = DataGridViewCellStyle13
        dgtScroll.HeaderText = " "
        dgtScroll.Name = "dgtScroll"
        dgtScroll.Width = 20
        '
        'btnGuardar
        '
        btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        CType(btnGuardar, Gizmox.WebGUI.Forms.Component).CustomTemplate = "btGuardarText"
        btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnGuardar.Location = New System.Drawing.Point(640, 337)
        btnGuardar.Name = "btnGuardar"
        btnGuardar.Size = New System.Drawing.Size(100, 23)
        btnGuardar.TabIndex = 1
        btnGuardar.Text = "Guardar"
        ToolTip1.SetToolTip(btnGuardar, "Guardar")
        '
        'btnAnosLetivos
        '
        CType(btnAnosLetivos, Gizmox.WebGUI.Forms.Component).CustomTemplate = "btFuncionalidade"
        btnAnosLetivos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnAnosLetivos.Location = New System.Drawing.Point(10, 10)
        btnAnosLetivos.Name = "btnAnosLetivos"
        btnAnosLetivos.Size = New System.Drawing.Size(100, 23)
        btnAnosLetivos.TabIndex = 1
        btnAnosLetivos.Text = "Criar plano"
        ToolTip1.SetToolTip(btnAnosLetivos, "Criar plano")
        '
        'btPlurianuais
        '
        btPlurianuais.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        CType(btPlurianuais, Gizmox.WebGUI.Forms.Component).CustomTemplate = "btFuncionalidade"
        btPlurianuais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btPlurianuais.Location = New System.Drawing.Point(640, 10)
        btPlurianuais.Name = "btPlurianuais"
        btPlurianuais.Size = New System.Drawing.Size(100, 23)
        btPlurianuais.TabIndex = 1
        btPlurianuais.Text = "Plurianuais"
        ToolTip1.SetToolTip(btPlurianuais, "Recuperar atividades plurianuais do plano anterior")
        '
        'btEquipas
        '
        btEquipas.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        CType(btEquipas, Gizmox.WebGUI.Forms.Component).CustomTemplate = "btFuncionalidade"
        btEquipas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btEquipas.Location = New System.Drawing.Point(535, 10)
        btEquipas.Name = "btEquipas"
        btEquipas.Size = New System.Drawing.Size(100, 23)
        btEquipas.TabIndex = 1
        btEquipas.Text = "Equipas"
        ToolTip1.SetToolTip(btEquipas, "Criar e gerir equipas")
        '
        'btLog
        '
        btLog.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        CType(btLog, Gizmox.WebGUI.Forms.Component).CustomTemplate = "btHistorico"
        btLog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btLog.Location = New System.Drawing.Point(299, 10)
        btLog.Name = "btLog"
        btLog.Size = New System.Drawing.Size(23, 23)
        btLog.TabIndex = 1
        btLog.Text = "L"
        ToolTip1.SetToolTip(btLog, "Ver histórico de alterações")
        '
        'btMotivos
        '
        btMotivos.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
        CType(btMotivos, Gizmox.WebGUI.Forms.Component).CustomTemplate = "btFuncionalidade"
        btMotivos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btMotivos.Location = New System.Drawing.Point(328, 10)
        btMotivos.Name = "btMotivos"
        btMotivos.Size = New System.Drawing.Size(200, 23)
        btMotivos.TabIndex = 1
        btMotivos.Text = "Motivos para cancelar atividades"
        ToolTip1.SetToolTip(btMotivos, "Criar e gerir equipas")
        '
        'dgtDisponivelCalendario
        '
        DataGridViewCellStyle14.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.NullValue = False
        dgtDisponivelCalendario.DefaultCellStyle = DataGridViewCellStyle14
        dgtDisponivelCalendario.HeaderText = "Exibir atividades no calendário"
        dgtDisponivelCalendario.Name = "dgtDisponivelCalendario"
        dgtDisponivelCalendario.Width = 190
        '
        'MenuPlanoAnual
        '
        Controls.Add(btMotivos)
        Controls.Add(btLog)
        Controls.Add(btEquipas)
        Controls.Add(btPlurianuais)
        Controls.Add(btnAnosLetivos)
        Controls.Add(btnGuardar)
        Controls.Add(DG)
        MyBase.Size = New System.Drawing.Size(750, 368)
        CType(DG, System.ComponentModel.ISupportInitialize).EndInit()
        MyBase.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
    Friend WithEvents dgtApagar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtAlert As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtPlano As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtAceitaPropostas As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtAceitaAvaliacoes As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtDisponivelParaConsulta As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgtAnexos As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btnAnosLetivos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtPE As Gizmox.WebGUI.Forms.DataGridViewButtonColumn
    Friend WithEvents ToolTip1 As Gizmox.WebGUI.Forms.ToolTip
    Friend WithEvents dgtAno As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btPlurianuais As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btEquipas As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtEditar As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtImprimir As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents dgtScroll As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgtEnviarNotificacoes As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents imgPeriodo As Gizmox.WebGUI.Forms.DataGridViewImageColumn
    Friend WithEvents btLog As Gizmox.WebGUI.Forms.Button
    Friend WithEvents btMotivos As Gizmox.WebGUI.Forms.Button
    Friend WithEvents dgtDisponivelCalendario As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn

End Class
