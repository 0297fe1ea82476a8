' Loads the schools into an editable grid where the user can add, edit and delete them, then saves
' every edit at once. PopulateForm must run first: it loads the school list, builds the
' coordinator dropdown from users who have a profile and records their ids, then fills the grid.
' Each row's Tag is the same school object held in lescolas, so cell edits go straight into the
' list that btnGuardar_Click saves. Deletes reach the service at once, while edits wait for the
' save button.
Imports PAAServices

Public Class JGerirEscolas

    Public Event AtualizouEscolas()

    Dim lescolas As List(Of Escolas.Escola)
    Dim listaUtilizadores As List(Of Integer)

    Public Sub PopulateForm()

        UiExtensions.SetBtDeleteTemplate(dgtApagar)
        lescolas = PAAServices.Escolas.EscolaService.Get

        ' Must run before FillGrid, which reads listaUtilizadores and would fail on Nothing.
        PreencheUtilizadores()

        FillGrid()

    End Sub


    Private Sub PreencheUtilizadores()

        Dim ttCoord As New List(Of Tuple(Of Integer, String))

        Dim dt As New DataTable : UiExtensions.SetStructure(dt)
        ' Key 0 is the placeholder entry, so a coordinator id of 0 shows as "<Utilizador>".
        dt.Rows.Add(0, "<Utilizador>")

        Dim perfisAtivos = PAAServices.Utilizadores.PerfisUtilizadores.Get

        For Each user In PAAServices.Utilizadores.UtilizadorService.Get
            ' Only users with at least one entry in PerfisUtilizadores are offered as
            ' coordinators.
            If perfisAtivos.Find(Function(f) f.IDUtilizador = user.ID) IsNot Nothing Then
                Dim pafNomeCompleto = PAAServices.Utilizadores.UserNameCache.GetUserFullName(user.ID)
                ' With an empty cached full name the login name is used, except for a login of
                ' "admin" in any case, which keeps the empty name.
                Dim pafFullName = If(pafNomeCompleto = "" AndAlso user.Nome.ToLower <> "admin", user.Nome, pafNomeCompleto)
                ttCoord.Add(Tuple.Create(user.ID, pafFullName))
            End If
        Next

        ' Sorts by display name; the placeholder was added earlier, so it stays first.
        ttCoord.OrderBy(Function(x) x.Item2).ToList.ForEach(Sub(x) dt.Rows.Add(x.Item1, x.Item2))

        ' Only membership of these ids matters to FillGrid, not their order.
        listaUtilizadores = ttCoord.Select(Function(x) x.Item1).ToList
        UiExtensions.SetDataSource(dgtCoordenador, dt, "Key", "Value")

    End Sub


    Private Sub FillGrid()

        If lescolas IsNot Nothing Then

            InovarMais.Core.Web.Extensions.UI.DataGrids.Clear(DGVEscolas)

            For Each esc In lescolas
                ' Hidden inactive schools stay in lescolas, so saving still sends them unchanged.
                If ckbMostrarAtivos.Checked And esc.Inativa Then Continue For
                Dim idCoordenador = esc.idCoordenador
                ' Only the shown cell becomes 0. The school keeps its stored id unless the
                ' coordinator cell itself is edited.
                If listaUtilizadores.Contains(esc.idCoordenador) = False Then idCoordenador = 0
                DGVEscolas.Rows.Add(Not esc.Inativa, esc.Sigla, esc.Nome, idCoordenador)
                UiExtensions.LastRow(DGVEscolas).Tag = esc


            Next

        End If

    End Sub

    Private Sub DGVEscolas_CellClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGVEscolas.CellClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = dgtApagar.Index Then
            ' Assumes the clicked row is also the current row.
            Dim esc = TryCast(DGVEscolas.CurrentRow.Tag, Escolas.Escola)
            If Escolas.EscolaService.VerificaEscolaEmUso(esc) Then
                ' A school in use is not deleted directly; its classes are moved first, and
                ' deletion follows through MoveusSchoolsOfMadness.
                MyMsg.YN("A escola selecionada encontra-se em uso." & vbCrLf & "Deseja mover as turmas associadas à mesma para uma outra escola?", AddressOf MoveDadosEntreEscolas)
            Else
                MyMsg.YN("Deseja apagar a escola selecionada?", AddressOf ApagaLinha)
            End If
        End If

    End Sub

    Private Sub MoveDadosEntreEscolas()

        Dim toDelete = TryCast(DGVEscolas.CurrentRow.Tag, Escolas.Escola)
        Dim escolhsah As New JEscolheEscolaParaTransferencia
        escolhsah.Populate(toDelete.Id, toDelete.Nome, AddressOf MoveusSchoolsOfMadness)
        escolhsah.ShowDialog()

    End Sub

    Private Sub MoveusSchoolsOfMadness()
        ApagaLinha()
        ' Raised here because this deletion happens without the save button.
        RaiseEvent AtualizouEscolas()
    End Sub

    Private Sub ApagaLinha()

        'remove da entidade
        Dim rowApagar = DGVEscolas.CurrentRow
        Dim RowToDelete = TryCast(rowApagar.Tag, Escolas.Escola)
        ' Removed from lescolas so a later save does not write it again.
        lescolas.Remove(RowToDelete)

        DGVEscolas.Rows.Remove(rowApagar)

        ' Persisted immediately, even for a school that was added but never saved.
        PAAServices.Escolas.EscolaService.Delete(RowToDelete)

    End Sub

    Private Sub DGVObejetivosProjetoEducativo_CellValueChanged(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGVEscolas.CellValueChanged
        ' Ignores changes to the header row.
        If e.RowIndex < 0 Then Exit Sub

        Dim row = DGVEscolas.Rows(e.RowIndex)

        Dim esc = TryCast(row.Tag, Escolas.Escola)

        ' Any single cell edit copies the active, name and acronym cells back into the school that
        ' owns the row; the coordinator cell is copied only when it is the cell edited.
        esc.Inativa = Not CBool(row.Cells(dgtAtivo.Index).Value)
        esc.Nome = CStr(row.Cells(DGCNome.Index).Value)
        esc.Sigla = CStr(row.Cells(DGCSigla.Index).Value)
        ' Choosing the placeholder stores 0 as the coordinator.
        If e.ColumnIndex = dgtCoordenador.Index Then esc.idCoordenador = CInt(row.Cells(dgtCoordenador.Index).Value)

    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click

        Dim updatedEscola As Escolas.Escola

        For Each esc In lescolas
            ' Rows left with an empty name, such as an unfilled new row, are skipped.
            If esc.Nome = "" Then Continue For  ' mais valia verificar se tem sigla, mas a sigla é opcional
            updatedEscola = Escolas.EscolaService.Save(esc)
        Next

        RaiseEvent AtualizouEscolas()

        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub btnAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click

        Dim nova As New Escolas.Escola
        nova.Nome = "" : nova.Sigla = "" : nova.Inativa = False

        ' The cell shows the new object's default idCoordenador.
        DGVEscolas.Rows.Add(True, nova.Sigla, nova.Nome, nova.idCoordenador)
        UiExtensions.LastRow(DGVEscolas).Tag = nova

        lescolas.Add(nova)

        ' Moves the new row to the top of the grid.
        InovarMais.Core.Web.Extensions.UI.DataGrids.MoveRow(DGVEscolas, UiExtensions.LastRow(DGVEscolas).Index, 0)


    End Sub

    Private Sub ckbMostrarAtivos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbMostrarAtivos.CheckedChanged
        ' Rebuilds from lescolas, so edits made in memory survive toggling the filter.
        FillGrid()
    End Sub
End Class
