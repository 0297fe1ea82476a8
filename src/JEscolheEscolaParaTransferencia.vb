' A dialog that picks the school that takes over another school's use before that school is
' deleted. Populate must run first: it stores the school's id and a callback and fills the list.
' Saving moves the usage to the chosen school, runs the callback, and closes the form.
Imports System.Windows.Forms
Imports Inovar.Mais.PAA.WebPAA.Coordenacao
Imports PAAServices
Imports PAAServices.Escolas

Public Class JEscolheEscolaParaTransferencia
    Public Sub Populate(ByVal idEscola As Integer, ByVal nomeEscola As String, ByVal runAfterMover As Action)
        _idEscola = idEscola
        _runAfter = runAfterMover

        lblEscola.Text = "Escola a ser apagada: " + nomeEscola

        PreencheEscolas()
    End Sub

#Region "Privates"
    Private _runAfter As Action
    Private _idEscola As Integer

    Private Sub PreencheEscolas()
        Dim table As New DataTable
        table.SetStructure()
        ' Key 0 is a placeholder row. The save handler treats it as "nothing chosen".
        table.Rows.Add(0, "<Escola>")

        Dim escolas As List(Of Escola) = EscolaService.Get()
        ' The school being deleted is removed from the choices, so it cannot be picked as its own
        ' destination.
        escolas.RemoveAll(Function(x) x.Id = _idEscola)
        escolas.ToList.ForEach(Sub(x) table.Rows.Add(x.Id, x.Nome))

        cmbEscolas.SetDataSource(table, "Key", "Value")
        cmbEscolas.TrySetAutoDropDownWidth()
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If cmbEscolas.SelectedValue Is Nothing OrElse cmbEscolas.SelectedValue = 0 Then
            MyMsg.W("Tem que selecionar uma escola para a transferência.")
            Exit Sub
        End If

        ' The move only happens after a real school is selected. The callback then runs before the
        ' form closes.
        EscolaService.UpdateEscolaEmUsoPara(_idEscola, CInt(cmbEscolas.SelectedValue))

        If _runAfter IsNot Nothing Then _runAfter()
        Me.Close()
        Me.Dispose()
    End Sub

#End Region

End Class
