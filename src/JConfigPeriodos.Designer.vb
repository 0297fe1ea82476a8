<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JConfigPeriodos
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
      Dim DataGridViewCellStyle1 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle2 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle3 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
      Dim DataGridViewCellStyle4 As Gizmox.WebGUI.Forms.DataGridViewCellStyle = New Gizmox.WebGUI.Forms.DataGridViewCellStyle()
      Me.btnGuardar = New Gizmox.WebGUI.Forms.Button()
      Me.DG = New Gizmox.WebGUI.Forms.DataGridView()
      Me.dgtMomento = New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn()
      Me.dgtInicio = New Gizmox.WebGUI.Forms.DataGridViewMaskedTextBoxColumn()
      Me.dgtFim = New Gizmox.WebGUI.Forms.DataGridViewMaskedTextBoxColumn()
      Me.dgtDisp = New Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn()
      Me.btnAdicionar = New Gizmox.WebGUI.Forms.Button()
      CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'btnGuardar
      '
      Me.btnGuardar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Bottom Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
      Me.btnGuardar.CustomTemplate = "btGuardarText"
      Me.btnGuardar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.btnGuardar.Location = New System.Drawing.Point(430, 252)
      Me.btnGuardar.Name = "btnGuardar"
      Me.btnGuardar.Size = New System.Drawing.Size(100, 23)
      Me.btnGuardar.TabIndex = 1
      Me.btnGuardar.Text = "Guardar"
      '
      'DG
      '
      Me.DG.AllowUserToAddRows = False
      Me.DG.Anchor = CType(((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Left) _
            Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
      Me.DG.Columns.AddRange(New Gizmox.WebGUI.Forms.DataGridViewColumn() {Me.dgtMomento, Me.dgtInicio, Me.dgtFim, Me.dgtDisp})
      Me.DG.Location = New System.Drawing.Point(9, 38)
      Me.DG.Name = "DG"
      Me.DG.Size = New System.Drawing.Size(522, 207)
      Me.DG.TabIndex = 2
      '
      'dgtMomento
      '
      Me.dgtMomento.AutoSizeMode = Gizmox.WebGUI.Forms.DataGridViewAutoSizeColumnMode.Fill
      Me.dgtMomento.DefaultCellStyle = DataGridViewCellStyle1
      Me.dgtMomento.HeaderText = "Período"
      Me.dgtMomento.Name = "dgtMomento"
      '
      'dgtInicio
      '
      DataGridViewCellStyle2.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
      DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
      DataGridViewCellStyle2.NullValue = Nothing
      Me.dgtInicio.DefaultCellStyle = DataGridViewCellStyle2
      Me.dgtInicio.HeaderText = "Início"
      Me.dgtInicio.Mask = "##-##-####"
      Me.dgtInicio.Name = "dgtInicio"
      Me.dgtInicio.Width = 80
      '
      'dgtFim
      '
      DataGridViewCellStyle3.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
      DataGridViewCellStyle3.FormatProvider = New System.Globalization.CultureInfo("pt-PT")
      DataGridViewCellStyle3.NullValue = Nothing
      Me.dgtFim.DefaultCellStyle = DataGridViewCellStyle3
      Me.dgtFim.HeaderText = "Fim"
      Me.dgtFim.Mask = "##-##-####"
      Me.dgtFim.Name = "dgtFim"
      Me.dgtFim.Width = 80
      '
      'dgtDisp
      '
      DataGridViewCellStyle4.Alignment = Gizmox.WebGUI.Forms.DataGridViewContentAlignment.MiddleCenter
      DataGridViewCellStyle4.NullValue = False
      Me.dgtDisp.DefaultCellStyle = DataGridViewCellStyle4
      Me.dgtDisp.HeaderText = "Disponível"
      Me.dgtDisp.Name = "dgtDisp"
      Me.dgtDisp.Width = 80
      '
      'btnAdicionar
      '
      Me.btnAdicionar.Anchor = CType((Gizmox.WebGUI.Forms.AnchorStyles.Top Or Gizmox.WebGUI.Forms.AnchorStyles.Right), Gizmox.WebGUI.Forms.AnchorStyles)
      Me.btnAdicionar.CustomTemplate = "btFuncionalidade"
      Me.btnAdicionar.Location = New System.Drawing.Point(439, 9)
      Me.btnAdicionar.Name = "btnAdicionar"
      Me.btnAdicionar.Size = New System.Drawing.Size(92, 23)
      Me.btnAdicionar.TabIndex = 1
      Me.btnAdicionar.Text = "Adicionar"
      '
      'JConfigPeriodos
      '
      Me.Controls.Add(Me.btnAdicionar)
      Me.Controls.Add(Me.DG)
      Me.Controls.Add(Me.btnGuardar)
      Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
      Me.Size = New System.Drawing.Size(539, 284)
      Me.Text = "Configuração do calendário escolar"
      CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub

   Friend WithEvents btnGuardar As Gizmox.WebGUI.Forms.Button
   Friend WithEvents DG As Gizmox.WebGUI.Forms.DataGridView
   Friend WithEvents dgtMomento As Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
   Friend WithEvents dgtDisp As Gizmox.WebGUI.Forms.DataGridViewCheckBoxColumn
   Friend WithEvents btnAdicionar As Gizmox.WebGUI.Forms.Button
   Friend WithEvents dgtInicio As Gizmox.WebGUI.Forms.DataGridViewMaskedTextBoxColumn
   Friend WithEvents dgtFim As Gizmox.WebGUI.Forms.DataGridViewMaskedTextBoxColumn
End Class
