' Administers application users in a grid. It loads the membership users and shows each one with
' four profile checkboxes (Proponente, Consulta, Aprovador, Gestor), saving the full profile set
' whenever a checkbox changes. Populate must run first, because it fills the user list and the
' deletable-ID list that the grid build and the delete path read. The cUtilizador field carries
' the user of the acted-on row from a click or change handler into the confirmation callback and
' the group updaters. The edit, add and import dialogs call Populate when they finish, which
' reloads everything.
Imports System.Web.Security
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices.Professores
Imports PAAServices.Utilizadores

Public Class MenuUtilizadores
    Implements ImMenu

    ''' <summary>
    ''' Holds the membership users that every grid rebuild iterates. It is reloaded only by
    ''' FillListaUsers and shrunk by DeleteUser.
    ''' </summary>
    Private lUsers As New MembershipUserCollection
    Private lUsersFiltrada As New MembershipUserCollection
    ''' <summary>
    ''' Holds the user IDs returned by the service. The delete icon stays active and deletion is
    ''' allowed only for these IDs.
    ''' </summary>
    Private lUsersAllowedToDelete As List(Of Integer)
    ''' <summary>
    ''' Holds the user of the row last clicked or edited. The group updaters overwrite it while
    ''' looping, and DeleteUser reads it after the confirmation.
    ''' </summary>
    Private cUtilizador As MembershipUser

    ''' <summary>
    ''' Loads the data before building the grid, because LoadUserCollectionToGrid reads lUsers and
    ''' lUsersAllowedToDelete.
    ''' </summary>
    Public Sub Populate() Implements ImMenu.Populate
        FillListaUsers()
        btImp.Visible = Not AppSession.temAluno
        LoadUserCollectionToGrid()
        ResizeColumns()
    End Sub

    Private Sub FillListaUsers()
        ' Clears the name cache so that full names are read again for the new user list.
        lUsersAllowedToDelete = UtilizadorService.GetListaIDUtilizadoresSemPerfis
        UserNameCache.ClearHashUtilizadores()
        lUsers.Clear()
        lUsers = InovarMembership.GetAllUsers()
    End Sub

    Private Sub LoadUserCollectionToGrid()
        DataGrids.Clear(DG)

        ' Detaches the change handler while rows are added, so that filling checkbox cells does
        ' not save profiles or cascade to ticked rows.
        RemoveHandler DG.CellValueChanged, AddressOf DGUtilizadores_CellValueChanged

        UiExtensions.SetBtDeleteTemplate(dgtApagar)
        UiExtensions.SetBtEditTemplate(dgtEdit)

        '################### TMP ###############################################################
        Dim lProfessoresID As List(Of Integer) = ProfessorService.GetIDsUtilizadoresProfessores

        Dim lPerfisUtilizadores As List(Of PerfilUtilizador) = PerfisUtilizadores.Get

        ' Gives each professor's user a stored profile of Proponente plus Consulta if it has none.
        ' Update returns the refreshed list, which replaces the local one so later checks see the
        ' new record.
        For Each u As MembershipUser In lUsers

            If lProfessoresID.Contains(CInt(u.ProviderUserKey)) AndAlso lPerfisUtilizadores.Where(Function(x) x.IDUtilizador = u.ProviderUserKey).Count = 0 Then

                Dim p As New PerfilUtilizador

                p.IDUtilizador = u.ProviderUserKey
                p.DataAlteracao = Now
                p.Perfis = {Perfil.Proponente, Perfil.Consulta}.ToList

                lPerfisUtilizadores = PerfisUtilizadores.Update(p)
            End If
        Next

        ' The dictionary assumes one profile record per user ID. ToDictionary throws if the list
        ' holds duplicates.
        Dim dPerfisUtilizadores = lPerfisUtilizadores.ToDictionary(Function(k) k.IDUtilizador, Function(v) v.Perfis)

        '################### TMP ###############################################################

        Dim reString As String = Trim(txtFiltro.Text).StripAccents

        For Each u As MembershipUser In lUsers

            Dim NomeUser = UserNameCache.GetUserFullName(u.ProviderUserKey)
            ' Falls back to the login name when no full name is cached. The exception is a user
            ' named "admin" in any letter case, which keeps the empty cached name.
            Dim UserNameDisplay = If(NomeUser = "" AndAlso u.UserName.ToLower() <> "admin", u.UserName, NomeUser)

            ' Matching ignores accents and case and tests for a substring. For example, a filter
            ' of " jose " is trimmed to "jose" and matches "José Silva".
            If reString = "" OrElse UserNameDisplay.StripAccents.ToUpper.Contains(reString.ToUpper) Then

                ' A user with no profile record gets an empty list, so all four checkboxes show
                ' unticked.
                Dim lPerfilUser As List(Of Perfil) = dPerfisUtilizadores.Try(u.ProviderUserKey, New List(Of Perfil))

                ' The user whose key is 5 is always shown with every profile. The change handlers
                ' also skip saving for this key.
                If u.ProviderUserKey = 5 Then
                    lPerfilUser = Perfil.GetAll.ToList
                End If

                Dim mostrarProp = lPerfilUser.Where(Function(x) x.ID = Perfil.Proponente.ID).Count > 0
                Dim mostrarCons = lPerfilUser.Where(Function(x) x.ID = Perfil.Consulta.ID).Count > 0
                Dim mostrarAprv = lPerfilUser.Where(Function(x) x.ID = Perfil.Aprovador.ID).Count > 0
                Dim mostrarGest = lPerfilUser.Where(Function(x) x.ID = Perfil.Gestor.ID).Count > 0

                ' Unless "show all" is ticked, users holding none of the four profiles are hidden.
                If ckbMostraTodos.Checked OrElse (mostrarProp OrElse mostrarCons OrElse mostrarAprv OrElse mostrarGest) Then

                    ' The array order must match the grid's column order: selection, name, an
                    ' empty cell, then the four profile flags.
                    DG.Rows.Add({False, UserNameDisplay, Nothing, mostrarProp, mostrarCons, mostrarAprv, mostrarGest})

                    If Not lUsersAllowedToDelete.Contains(CInt(u.ProviderUserKey)) Then
                        UiExtensions.LastRow(DG).Cells(dgtApagar.Name).Value = New Gizmox.WebGUI.Common.Resources.IconResourceHandle("")
                    End If

                    ' The row's Tag holds the MembershipUser. The click and change handlers
                    ' recover the user from it.
                    UiExtensions.LastRow(DG).Tag = u
                End If

            End If

        Next

        DG.Sort(dgtUtilizador, System.ComponentModel.ListSortDirection.Ascending)

        AddHandler DG.CellValueChanged, AddressOf DGUtilizadores_CellValueChanged
    End Sub

    ''' <summary>
    ''' Edit opens the user dialog and reloads through Populate after a save. Delete is offered only
    ''' for IDs in lUsersAllowedToDelete, and it asks first and runs DeleteUser on confirmation.
    ''' </summary>
    Private Sub DGUtilizadores_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        If DataGrids.SkipCellClick(DG, e) Then Return
        cUtilizador = DG.Rows(e.RowIndex).Tag

        If e.ColumnIndex = dgtEdit.Index Then
            Dim frm = New JCriarEditarUtilizador
            frm._Utilizador = cUtilizador
            frm.PopulateForm()
            AddHandler frm.GravouDados, AddressOf Populate
            frm.ShowDialog()
        ElseIf e.ColumnIndex = dgtApagar.Index AndAlso lUsersAllowedToDelete.Contains(cUtilizador.ProviderUserKey) Then
            MyMsg.YN("Confirma que quer apagar o utilizador '" & UserNameCache.GetUserFullName(cUtilizador.ProviderUserKey) & "'?", AddressOf DeleteUser)
        End If
    End Sub

    ''' <summary>
    ''' Removes the user from the cache, the membership store and lUsers. It then drops the grid's
    ''' current row, which assumes that row is still the one clicked.
    ''' </summary>
    Private Sub DeleteUser()
        Me.Cursor = Cursors.WaitCursor
        UserNameCache.RemoveItem(cUtilizador.ProviderUserKey)
        InovarMembership.DeleteUser(cUtilizador.ProviderUserKey)
        lUsers.Remove(cUtilizador.UserName)
        DG.Rows.Remove(DG.CurrentRow)
        DG.Update()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btAdicionar_Click(sender As Object, e As EventArgs) Handles btAdicionar.Click
        Dim frm As New JCriarEditarUtilizador
        frm._Utilizador = Nothing
        AddHandler frm.GravouDados, AddressOf Populate
        frm.PopulateForm()
        frm.ShowDialog()
    End Sub

    Private Sub txtFiltro_TextChanged(sender As Object, e As EventArgs) Handles txtFiltro.EnterKeyDown
        LoadUserCollectionToGrid()
    End Sub

    ''' <summary>
    ''' Rebuilds the row's whole profile list from its four checkboxes and stores it, replacing the
    ''' previous set. A change in the Propor or Consultar column is then copied to every row ticked
    ''' in the selection column.
    ''' </summary>
    Private Sub DGUtilizadores_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If DataGrids.SkipCellClick(DG, e) Then Return

        Dim dgRow = DG.Rows(e.RowIndex)

        cUtilizador = dgRow.Tag

        If cUtilizador.ProviderUserKey = 5 Then Return

        'Segundo as existentes no grid criar obj perfilUtilizador
        Dim lPerfis = New List(Of Perfil)

        If dgRow.Cells(dgtPropor.Index).Value Then lPerfis.Add(Perfil.Proponente)
        If dgRow.Cells(dgtConsultar.Index).Value Then lPerfis.Add(Perfil.Consulta)
        If dgRow.Cells(dgtAprovar.Index).Value Then lPerfis.Add(Perfil.Aprovador)
        If dgRow.Cells(dgtGestor.Index).Value Then lPerfis.Add(Perfil.Gestor)


        PerfisUtilizadores.Update(New PerfilUtilizador With {.IDUtilizador = cUtilizador.ProviderUserKey, .Perfis = lPerfis, .DataAlteracao = Now()})


        ' Detaches the handler during the cascade so that the group updaters' cell writes do not
        ' re-enter this method.
        RemoveHandler DG.CellValueChanged, AddressOf DGUtilizadores_CellValueChanged
        Select Case e.ColumnIndex
            Case dgtPropor.Index : SetCheckedGroupProponente(dgRow.Cells(dgtPropor.Index).Value)
            Case dgtConsultar.Index : SetCheckedGroupConsulta(dgRow.Cells(dgtConsultar.Index).Value)
        End Select
        AddHandler DG.CellValueChanged, AddressOf DGUtilizadores_CellValueChanged
    End Sub

    Private Sub ckbMostraTodos_CheckedChanged(sender As Object, e As EventArgs) Handles ckbMostraTodos.CheckedChanged
        LoadUserCollectionToGrid()
    End Sub

    Private Sub DG_Resize(sender As Object, e As EventArgs) Handles DG.Resize
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Gives the name column whatever width is left after the fixed columns and a 60-pixel margin.
    ''' For example, a width of 1000 with fixed columns totalling 500 leaves 440.
    ''' </summary>
    Public Sub ResizeColumns()
        Dim scrollWith = 60
        Dim newColumsWidth = Width - scrollWith - dgtEdit.Width - dgtAprovar.Width - dgtConsultar.Width - dgtGestor.Width - dgtPropor.Width - dgtApagar.Width - dgtScroll.Width - dgtCkb.Width
        dgtUtilizador.Width = newColumsWidth
        DG.Update()

    End Sub

    Private Sub btImp_Click(sender As Object, e As EventArgs) Handles btImp.Click
        ' The session setting chooses which import dialog is shown. Both dialogs reload the list
        ' through Populate after importing.
        If UserSession.Get.ProgramaMadeira Then
            Dim frm As New JImportarDocenteMadeira
            frm.PopulateForm()
            AddHandler frm.ImportouDocentes, AddressOf Populate
            frm.ShowDialog()
        Else
            Dim frm As New JImportarDocente
            frm.PopulateForm()
            AddHandler frm.ImportouDocentes, AddressOf Populate
            frm.ShowDialog()
        End If


    End Sub

    Private Sub ckbAll_CheckedChanged(sender As Object, e As EventArgs) Handles ckbAll.CheckedChanged
        For Each Row As DataGridViewRow In DG.Rows
            Row.Cells(dgtCkb.Name).Value = ckbAll.Checked
        Next
    End Sub

    ''' <summary>
    ''' Returns the indexes of rows ticked in the selection column, which may include the row just
    ''' edited.
    ''' </summary>
    Private Function GetAllCheckedRows() As List(Of Integer)

        Dim l As New List(Of Integer)

        For Each Row As DataGridViewRow In DG.Rows
            If Row.Cells(dgtCkb.Name).Value Then l.Add(Row.Index)
        Next

        Return l
    End Function

    ''' <summary>
    ''' Sets Proponente to val on each ticked row and saves that row's full four-flag profile. The
    ''' user with key 5 is skipped.
    ''' </summary>
    Private Sub SetCheckedGroupProponente(val As Boolean)

        For Each index As Integer In GetAllCheckedRows()
            DG.Rows.Item(index).Cells(dgtPropor.Name).Value = val

            Dim dgRow = DG.Rows.Item(index)
            cUtilizador = dgRow.Tag


            'Segundo as existentes no grid criar obj perfilUtilizad

            If cUtilizador.ProviderUserKey <> 5 Then
                Dim lPerfis = New List(Of Perfil)
                If dgRow.Cells(dgtPropor.Index).Value Then lPerfis.Add(Perfil.Proponente)
                If dgRow.Cells(dgtConsultar.Index).Value Then lPerfis.Add(Perfil.Consulta)
                If dgRow.Cells(dgtAprovar.Index).Value Then lPerfis.Add(Perfil.Aprovador)
                If dgRow.Cells(dgtGestor.Index).Value Then lPerfis.Add(Perfil.Gestor)
                PerfisUtilizadores.Update(New PerfilUtilizador With {.IDUtilizador = cUtilizador.ProviderUserKey, .Perfis = lPerfis, .DataAlteracao = Now()})
            End If
        Next

    End Sub

    ''' <summary>
    ''' Applies the same cascade as SetCheckedGroupProponente, but to the Consultar column.
    ''' </summary>
    Private Sub SetCheckedGroupConsulta(val As Boolean)

        For Each index As Integer In GetAllCheckedRows()
            DG.Rows.Item(index).Cells(dgtConsultar.Name).Value = val

            Dim dgRow = DG.Rows.Item(index)
            cUtilizador = dgRow.Tag


            'Segundo as existentes no grid criar obj perfilUtilizador

            If cUtilizador.ProviderUserKey <> 5 Then
                Dim lPerfis = New List(Of Perfil)
                If dgRow.Cells(dgtPropor.Index).Value Then lPerfis.Add(Perfil.Proponente)
                If dgRow.Cells(dgtConsultar.Index).Value Then lPerfis.Add(Perfil.Consulta)
                If dgRow.Cells(dgtAprovar.Index).Value Then lPerfis.Add(Perfil.Aprovador)
                If dgRow.Cells(dgtGestor.Index).Value Then lPerfis.Add(Perfil.Gestor)
                PerfisUtilizadores.Update(New PerfilUtilizador With {.IDUtilizador = cUtilizador.ProviderUserKey, .Perfis = lPerfis, .DataAlteracao = Now()})
            End If
        Next

    End Sub

End Class
