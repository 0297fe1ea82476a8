<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JAddPropostaQ
    Inherits InovarMais.Core.Web.FormBase

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGravar = New Gizmox.WebGUI.Forms.Button
        Me.LV = New Gizmox.WebGUI.Forms.ListView
        Me.colQ = New Gizmox.WebGUI.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'btnGravar
        '
        Me.btnGravar.CustomTemplate = "btGuardarText"
        Me.btnGravar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Location = New System.Drawing.Point(405, 247)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(100, 23)
        Me.btnGravar.TabIndex = 10
        Me.btnGravar.Text = "Guardar"
        '
        'LV
        '
        Me.LV.CheckBoxes = True
        Me.LV.Columns.AddRange(New Gizmox.WebGUI.Forms.ColumnHeader() {Me.colQ})
        Me.LV.DataMember = Nothing
        Me.LV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LV.Location = New System.Drawing.Point(9, 9)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(496, 233)
        Me.LV.TabIndex = 11
        '
        'colQ
        '
        Me.colQ.Text = "Pergunta"
        Me.colQ.Width = 450
        '
        'JAddPropostaQ
        '
        Me.Controls.Add(Me.LV)
        Me.Controls.Add(Me.btnGravar)
        Me.CustomTemplate = "PopUpMove"
        Me.FormBorderStyle = Gizmox.WebGUI.Forms.FormBorderStyle.FixedToolWindow
        Me.Size = New System.Drawing.Size(514, 279)
        Me.Text = "Perguntas do questionário de proposta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGravar As Gizmox.WebGUI.Forms.Button
    Friend WithEvents LV As Gizmox.WebGUI.Forms.ListView
    Friend WithEvents colQ As Gizmox.WebGUI.Forms.ColumnHeader

End Class
