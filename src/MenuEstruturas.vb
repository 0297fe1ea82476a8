' A user control for maintaining the structures (Estrutura) of the session's school year: it loads
' them, shows each as an editable grid row, and saves the order, name, validator and coordinator.
' Populate fetches the list, builds a user table for the combo boxes and rebuilds the grid. Each
' row's controls carry the same Estrutura object in their Tag, and their change handlers write
' straight into it. Save walks the rows in display order, numbering and persisting each object,
' then calls Populate to reload. Deletion and drag reordering act on the grid, which Save later
' persists.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common.Resources
Imports CalneVex.MyMsg
Imports System.Drawing
Imports CalneVex.UiExtensions
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices.Estruturas
Imports InovarMais.Core
Imports InovarMais.Core.Web.Extensions.UI.ListViews
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Style
Imports PAAServices.Log
Imports PAAServices.Utilizadores

Public Class MenuEstruturas
    Inherits InovarMais.Core.Web.UserControlBase
    Implements ImMenu

    ''' <summary>
    ''' The Estrutura objects behind the grid; row and control Tags point at these same instances,
    ''' so edits made through the controls land here.
    ''' </summary>
    Const LogIdMenu As LogId = LogId.MenuEstruturasLog
    Dim lEstruturas As List(Of PAAServices.Estruturas.Estrutura) = New List(Of PAAServices.Estruturas.Estrutura)
    ''' <summary>
    ''' Built once per Populate by FillCbxUtilizadores; every combo box gets its own copy of this
    ''' table.
    ''' </summary>
    Dim dtUtilizadores As DataTable
    ''' <summary>
    ''' Tracks every row added by AddRow so each row can be given the full set of drag targets.
    ''' </summary>
    Dim listaItems As List(Of ListViewItem) = New List(Of ListViewItem)
    Dim dicChanges As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Public Sub Populate() Implements ImMenu.Populate
        ' With no school year selected, the control is disabled and the warning is shown, but the
        ' grid is left as it was rather than cleared.
        If UserSession.Get.AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
            Exit Sub
        Else
            Me.Enabled = True
        End If
        lEstruturas = EstruturaService.Get(UserSession.Get.AnoLetivo)

        FillCbxUtilizadores()
        FillGrid()
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Fills dtUtilizadores with a leading row with Key 0 labelled "&lt;Utilizador&gt;", then one
    ''' row per user that has a profile, sorted by display name.
    ''' </summary>
    Private Sub FillCbxUtilizadores()
        Dim dtItems As New List(Of Tuple(Of Integer, String))
        Dim dt As DataTable = New DataTable()
        SetStructure(dt)
        ' Key 0 is the empty choice, and it matches new structures, which start with IDUtilizador
        ' 0.
        dt.Rows.Add(0, "<Utilizador>")

        Dim lPerfis As List(Of PerfilUtilizador) = PerfisUtilizadores.Get()
        For Each u In PAAServices.Utilizadores.UtilizadorService.Get()
            Dim lp As PerfilUtilizador = lPerfis.Find(Function(f) f.IDUtilizador = u.ID)
            If lp IsNot Nothing Then
                Dim nomeCompleto = UserNameCache.GetUserFullName(u.ID)
                ' A missing full name falls back to the login name, except for a user named
                ' "admin" in any casing, whose display name is left as the empty full name.
                Dim nome As String = If(nomeCompleto = "" AndAlso u.Nome.ToLower <> "admin", u.Nome, nomeCompleto)
                dtItems.Add(Tuple.Create(u.ID, nome))
            End If
        Next

        ' The sort covers only the users, so the "<Utilizador>" row added earlier stays first.
        dtItems.OrderBy(Function(x) x.Item2).ToList.ForEach(Sub(x) dt.Rows.Add(x.Item1, x.Item2))
        dtUtilizadores = dt
    End Sub

    Private Sub FillGrid()
        LV.Items.Clear()
        listaItems.Clear()

        'Adicionar dados
        For Each dto As PAAServices.Estruturas.Estrutura In lEstruturas
            AddRow(dto)
        Next

        'Adicionar targets
        For Each item As ListViewItem In LV.Items
            ' Each row accepts drops from every row except itself; the array is taken after all
            ' rows exist, so it covers the whole grid.
            item.DragTargets = listaItems.ToArray
            item.ExcludedDragTargets = {item}
        Next

        LV.Update()
    End Sub

    Private Sub AddRow(e As PAAServices.Estruturas.Estrutura)
        Dim row As New ListViewItem

        row.SubItems.Add("*")

        Dim txtEstrutura As TextBox = New TextBox
        txtEstrutura.Text = e.Nome
        txtEstrutura.Tag = e
        ToolTip1.SetToolTip(txtEstrutura, e.Nome)
        AddHandler txtEstrutura.TextChanged, AddressOf txtEstruturaChanged
        row.SubItems.Add(txtEstrutura)

        Dim cbxValidador As ComboBox = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cbxValidador.Tag = e
        ' Each combo binds to its own copy of the table, so no two combos share one DataTable
        ' instance.
        SetDataSource(cbxValidador, dtUtilizadores.Copy, "Key", "Value")
        cbxValidador.Draggable.IsDraggable = False
        row.SubItems.Add(cbxValidador)

        Dim cbxCoordenador As ComboBox = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cbxCoordenador.Tag = e
        SetDataSource(cbxCoordenador, dtUtilizadores.Copy, "Key", "Value")
        row.SubItems.Add(cbxCoordenador)

        Dim recuperarBtn = New Button
        recuperarBtn.Tag = e
        ToolTip1.SetToolTip(recuperarBtn, "Aplicar alteração de nome da estrutura às propostas de atividade existentes")
        recuperarBtn.CustomTemplate = "btRecuperar"
        AddHandler recuperarBtn.Click, AddressOf BtRecuperarClick
        row.SubItems.Add(recuperarBtn)

        Dim btnApagar As Button = New Button
        btnApagar.Tag = e
        btnApagar.CustomTemplate = "btApagar"
        AddHandler btnApagar.Click, AddressOf BtDeleteClick
        row.SubItems.Add(btnApagar)

        Dim btnHistorico As Button = New Button
        btnHistorico.Tag = e
        ToolTip1.SetToolTip(btnHistorico, "Ver histórico de mudança de designação, com repercussão em propostas de atividade")
        btnHistorico.CustomTemplate = "btHistorico"
        AddHandler btnHistorico.Click, AddressOf BtHistoricoClick
        row.SubItems.Add(btnHistorico)

        LV.Items.Add(row)
        row.Tag = e
        row.BackColor = Color.White
        row.AllowDrag = True
        row.AllowDrop = True
        AddHandler row.DragDrop, AddressOf lvConfig_DragDrop
        listaItems.Add(row)

        'Forçar estilo
        Styler.ForceApply(recuperarBtn)
        Styler.ForceApply(btnApagar)
        Styler.ForceApply(btnHistorico)
        Styler.ForceApply(cbxValidador)
        Styler.ForceApply(cbxCoordenador)
        Styler.ForceApply(txtEstrutura)

        'Selecionar itens nas comboxs.
        cbxValidador.SelectedValue = e.IDUtilizador
        cbxCoordenador.SelectedValue = e.IDUtilizadorCoordenador

        AddHandler cbxValidador.SelectedValueChanged, AddressOf cmbValidadorChanged
        AddHandler cbxCoordenador.SelectedValueChanged, AddressOf cmbCoordenadorChanged
    End Sub

    Private Sub txtEstruturaChanged(sender As Object, e As EventArgs)
        Dim txt = TryCast(sender, TextBox)
        If txt IsNot Nothing Then
            Dim estrutura As PAAServices.Estruturas.Estrutura = CType(txt.Tag, PAAServices.Estruturas.Estrutura)
            ' The trimmed text goes straight into the shared object; nothing is persisted until
            ' Save.
            estrutura.Nome = txt.Text.Trim
        End If
    End Sub

    Private Sub cmbValidadorChanged(sender As Object, e As EventArgs)
        Dim cmbValidador As ComboBox = TryCast(sender, ComboBox)
        If cmbValidador IsNot Nothing Then
            Dim estrutura As PAAServices.Estruturas.Estrutura = CType(cmbValidador.Tag, PAAServices.Estruturas.Estrutura)
            ' Choosing "<Utilizador>" stores 0 as the validator.
            estrutura.IDUtilizador = CType(cmbValidador.SelectedValue, Integer)
        End If
    End Sub
    Private Sub cmbCoordenadorChanged(sender As Object, e As EventArgs)
        Dim cmbCoordenador As ComboBox = TryCast(sender, ComboBox)
        If cmbCoordenador IsNot Nothing Then
            Dim estrutura As PAAServices.Estruturas.Estrutura = CType(cmbCoordenador.Tag, PAAServices.Estruturas.Estrutura)
            estrutura.IDUtilizadorCoordenador = CType(cmbCoordenador.SelectedValue, Integer)
        End If
    End Sub

    Private Sub BtDeleteClick(sender As Object, e As EventArgs)
        Dim btn = TryCast(sender, Button)
        If btn IsNot Nothing Then
            Dim dto As PAAServices.Estruturas.Estrutura = CType(btn.Tag, PAAServices.Estruturas.Estrutura)

            ' A structure in use by an activity is not deleted; otherwise the user confirms, and
            ' ApagaLinha receives this dto.
            If EstruturaService.VerificaEstruturaEmUso(dto) Then
                W("A estrutura encontra-se em uso numa atividade.")
            Else
                MyMsg.YN(MyWarnings.ConfirmaApagaRegisto.GetDescription, AddressOf ApagaLinha, dto)
            End If
        End If
    End Sub

    Private Sub BtRecuperarClick(sender As Object, e As EventArgs)
        'First, save any changes
        Dim btn = TryCast(sender, Button)
        If btn IsNot Nothing Then
            Dim dto As PAAServices.Estruturas.Estrutura = CType(btn.Tag, PAAServices.Estruturas.Estrutura)
            ' Saving first persists pending edits, including the new name, before the dialog works
            ' with this structure's Id; Save also reloads the grid through Populate.
            Save()
            Dim fReplicar = New JReplicarAlteracao
            fReplicar.Populate(CStr(dto.Id))
            ' The dialog reports through naoAbre, after Populate, when it should not be shown.
            If Not fReplicar.naoAbre Then fReplicar.ShowDialog()
        End If
    End Sub

    Private Sub BtHistoricoClick(sender As Object, e As EventArgs)
        Dim btn = TryCast(sender, Button)
        If btn IsNot Nothing Then
            Dim estrutura As PAAServices.Estruturas.Estrutura = CType(btn.Tag, PAAServices.Estruturas.Estrutura)
            ' A structure with no history opens nothing.
            If estrutura.Historico IsNot Nothing Then
                Dim fHistorico = New JHistorico
                fHistorico.Populate(estrutura.Historico)
                fHistorico.ShowDialog()
            End If
        End If
    End Sub

    Private Sub lvConfig_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        Dim target As Component = TryCast(e, DragDropEventArgs).ExplicitTarget
        Dim source As Component = TryCast(e, DragDropEventArgs).Source

        ' Only drops of one row onto another row are handled; other drops are ignored.
        If TypeOf target Is ListViewItem AndAlso TypeOf source Is ListViewItem Then
            Dim targetItem As ListViewItem = CType(target, ListViewItem)
            Dim indexDest As Integer = targetItem.Index

            Dim sourceItem = CType(source, ListViewItem)
            Dim indexSource As Integer = sourceItem.Index
            Dim origem As PAAServices.Estruturas.Estrutura = CType(sourceItem.Tag, PAAServices.Estruturas.Estrutura)
            Dim dest As PAAServices.Estruturas.Estrutura = CType(targetItem.Tag, PAAServices.Estruturas.Estrutura)

            ' Only the displayed order changes here; Save later numbers Ordem from row position,
            ' so moving the row at index 3 to index 0 gives it Ordem 1.
            LV.MoveItem(indexSource, indexDest)
            LV.Update()
        End If

    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        ' A new structure has Id 0, which Save uses to log it as created.
        Dim dto As New PAAServices.Estruturas.Estrutura With {.Id = 0, .Nome = "", .IDUtilizador = 0, .AnoLetivo = UserSession.Get.AnoLetivo}
        lEstruturas.Add(dto)
        AddRow(dto)
        ' The object is appended to lEstruturas but its row moves to the top, so a save right away
        ' gives it Ordem 1.
        LV.MoveItem(LV.Items.Count - 1, 0)

        'Adicionar targets
        For Each item As ListViewItem In LV.Items
            ' Drag targets are reassigned for all rows because listaItems now includes the new
            ' row.
            item.DragTargets = listaItems.ToArray
            item.ExcludedDragTargets = {item}
        Next

        LV.Update()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Save()
    End Sub

    Private Sub Save()
        ' Ordem runs from 1 to the row count in grid order; for example, three rows get 1, 2 and 3
        ' from top to bottom.
        Dim i As Integer = 1
        For Each row As ListViewItem In LV.Items
            Dim e As PAAServices.Estruturas.Estrutura = TryCast(row.Tag, PAAServices.Estruturas.Estrutura)
            e.Ordem = i
            ' Only rows never saved before (Id 0) get a creation log entry; existing ones are
            ' saved silently.
            If e.Id = 0 Then
                PAAServices.Log.LogService.Save(New PAAServices.Log.Log(LogHelper.BuildKey(LogId.MenuEstruturasLog, LogId.CriacaoEstruturas), Now, UserSession.Get.Nome, "Estrutura '" + e.Nome + "' adicionada a " + Now.Date.To_ddmmyyyy_ZeroPadded + " por " + UserSession.Get.Nome))
            End If
            EstruturaService.Save(e)
            i += 1
        Next

        'Refresh the lists.
        Populate()
    End Sub

    Private Sub ApagaLinha(dto As PAAServices.Estruturas.Estrutura)
        Dim key As String = LogHelper.BuildKey(LogId.MenuEstruturasLog, LogId.RemovacaoEstruturas)
        ' Deletion is persisted before the list is touched; lEstruturas is then rebuilt from the
        ' grid rows, so it follows the current on-screen order, not the loaded order.
        EstruturaService.Delete(dto, UserSession.Get.Nome)
        lEstruturas.Clear()
        For Each it As ListViewItem In LV.Items
            lEstruturas.Add(CType(it.Tag, PAAServices.Estruturas.Estrutura))
        Next
        lEstruturas.Remove(dto)
        'log
        PAAServices.Log.LogService.Save(New PAAServices.Log.Log(key, Now, UserSession.Get.Nome, "Estrutura '" + dto.Nome + "' removida a " + Now.Date.To_ddmmyyyy_ZeroPadded + " por " + UserSession.Get.Nome))
        ' The grid is rebuilt in lEstruturas order, taken from the rows, so unsaved drag reordering
        ' and unsaved field edits remain, because the controls edit the same objects.
        FillGrid()
    End Sub

    Private Sub DG_Resize(sender As Object, e As EventArgs)
        ResizeColumns()
    End Sub

    Public Sub ResizeColumns()
        Dim iOtherColumnsWidth As Integer = 107 'Sum of the width of all columns not taken into acount. Mostly : move columns and buttons
        ' The three data columns split the width left after the fixed columns and the three button
        ' columns; for example, a width of 1000 with three 50-pixel button columns gives (1000 -
        ' 107 - 150) / 3 ≈ 247.67, which CInt turns into 248 each.
        Dim dwidth As Double = (MyBase.Width - iOtherColumnsWidth - colApagar.Width - colHistorico.Width - colRecuperar.Width) / 3

        colEstrutura.Width = CInt(dwidth)
        colCoordenador.Width = CInt(dwidth)
        colValidador.Width = CInt(dwidth)

        LV.Update()
    End Sub

    Private Sub btLog_Click(sender As Object, e As EventArgs) Handles btLog.Click
        Dim fLOg = New JLogViewer
        ' The viewer is limited to this menu's log id and the creation, removal and recovery
        ' entries.
        fLOg.Populate(LogId.MenuEstruturasLog, New List(Of LogId) From {LogId.CriacaoEstruturas, LogId.RemovacaoEstruturas, LogId.RecuperacaoEstruturas})
        fLOg.ShowDialog()

    End Sub

End Class
