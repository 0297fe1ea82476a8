' Builds and drives a screen of activity proposals made of two grids. The upper grid, DG, shows
' the proposals that match the state, order, search and side-panel filters. The lower grid,
' DGDinamizador, shows the rows from GetAwsomeDinamizadoresData, and its evaluation column depends
' on the current user's own evaluations. Populate is the entry point: it creates a new
' MenuPropostasVM, rebuilds each grid's question columns, fills the filter combos, sets the action
' columns by profile and calls FillGrid, which also refills the lower grid. Clicks on icon columns
' open confirmations or dialogs whose callbacks get the row index captured at click time, call the
' view model and refill the grid. Column visibility is stored per question ID under the form name
' and shared by both grids, and the resize routines share the form's width among the visible
' question columns.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Web.Extensions.UI
Imports CalneVex.BusMsgs
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.Ficheiros
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores

''' <summary>
''' Hosted through ImMenu, whose Populate must run before any other member here, since every member
''' that uses vm depends on the instance Populate creates.
''' </summary>
Public Class MenuPropostas
    Implements ImMenu

    ''' <summary>
    ''' Replaced by a new instance on every Populate, so filter values pushed by SetFilterValues
    ''' live only until the next Populate.
    ''' </summary>
    Private vm As MenuPropostasVM
    ''' <summary>
    ''' Height the lower panel is set to by each BuildDesignDinamizador. It starts at 23 and is
    ''' updated only just before the column picker opens, so a rebuild after the picker keeps the
    ''' height the user had.
    ''' </summary>
    Dim lowerDGHeight As Integer = 23
#Region "Dinamizador"

    Private Sub BuildDesignDinamizador()
        '... Limpart os objectos
        DGDinamizador.Rows.Clear()

        'DG
        'all columns beside dgtScroll removed
        Dim columnsToDelete = New List(Of DataGridViewColumn)()
        ' Any column with a non-blank header counts as a question column and is dropped here.
        ' Columns with blank headers (scroll and icon columns) survive, and FillGrid fills them
        ' with Nothing.
        For Each item As DataGridViewColumn In Me.DGDinamizador.Columns()
            If item.HeaderText.Trim <> "" Then
                columnsToDelete.Add(item)
            End If
        Next

        ' Removal happens in a second loop because removing from Columns while enumerating it
        ' would invalidate the enumeration.
        For Each cColumn In columnsToDelete
            Me.DGDinamizador.Columns.Remove(cColumn)
        Next

        ' The visibility map is keyed by the plain question ID under Me.Name, the same map
        ' BuildDesign reads, so hiding a question in the upper grid also hides it here after a
        ' rebuild.
        Dim hashAbreviaturas = AbreviaturasQuestionarioServices.HashAbreviaturas()
        Dim hashVisibilidades As Dictionary(Of String, Boolean) = vm.GetVisibilidade(Me.Name)
        'buildColumnsAccToQuestoes (column-Question-Text, visibility-per-user-choice)
        For Each item As PAAServices.Questionarios.Pergunta In vm.GetColumnsHash
            ' Inactive questions get no column, so their answers are never shown.
            If item.Ativo Then
                ' When no abbreviation exists for the question, the default record passed to Try
                ' carries the question text.
                Dim valorAbreviatura = Dictionaries.Try(hashAbreviaturas, item.ID,
                                                        New AbreviaturasQuestionario() With {.Id = 0, .IdQuestao = item.ID, .Designacao = item.Texto})

                Dim leAbreviatura As String = valorAbreviatura.Designacao
                ' A blank or missing abbreviation also falls back to the full question text, so a
                ' header is never blank and the column is never mistaken for a fixed column on the
                ' next rebuild.
                If leAbreviatura Is Nothing OrElse leAbreviatura.Trim = "" Then
                    leAbreviatura = item.Texto
                End If

                Dim coluna As New DataGridViewTextBoxColumn()

                coluna.HeaderText = leAbreviatura
                ' The suffix keeps these names distinct from the upper grid's columns, and
                ' FillDGDinamizadores strips it again to find the answer.
                coluna.Name = item.ID & "Dinamizador"
                coluna.ReadOnly = True
                ' Questions with no stored choice are visible.
                coluna.Visible = Dictionaries.Try(hashVisibilidades, item.ID, True)
                coluna.ToolTipText = item.Texto
                ' Every new column asks for display position 0, ahead of the columns already
                ' placed.
                coluna.DisplayIndex = 0

                Me.DGDinamizador.Columns.Add(coluna)
            End If
        Next

        ' Widths are set before the height reset; the height comes from lowerDGHeight, so a
        ' user-dragged panel size is lost unless it was saved first.
        ResizeColumnsDinamizadores()
        PADinamizador.Height = lowerDGHeight
    End Sub

    ''' <summary>
    ''' Same rebuild as BuildDesignDinamizador, but column names are the bare question IDs, which
    ''' FillGrid passes straight to GetAnswer and the column chooser saves as visibility keys.
    ''' </summary>
    Private Sub BuildDesign()
        '... Limpart os objectos
        DG.Rows.Clear()

        'DG
        'all columns beside dgtScroll removed
        Dim columnsToDelete = New List(Of DataGridViewColumn)()
        ' Blank-header columns are kept, so the action columns FillGrid and CellClick look up by
        ' name must have blank headers.
        For Each item As DataGridViewColumn In Me.DG.Columns()
            If item.HeaderText.Trim <> "" Then
                columnsToDelete.Add(item)
            End If
        Next

        For Each cColumn In columnsToDelete
            Me.DG.Columns.Remove(cColumn)
        Next

        Dim hashAbreviaturas = AbreviaturasQuestionarioServices.HashAbreviaturas()
        Dim hashVisibilidades As Dictionary(Of String, Boolean) = vm.GetVisibilidade(Me.Name)
        'buildColumnsAccToQuestoes (column-Question-Text, visibility-per-user-choice)
        For Each item As PAAServices.Questionarios.Pergunta In vm.GetColumnsHash
            If item.Ativo Then
                Dim valorAbreviatura = Dictionaries.Try(hashAbreviaturas, item.ID,
                                                        New AbreviaturasQuestionario() With {.Id = 0, .IdQuestao = item.ID, .Designacao = item.Texto})

                Dim leAbreviatura As String = valorAbreviatura.Designacao
                If leAbreviatura Is Nothing OrElse leAbreviatura.Trim = "" Then
                    leAbreviatura = item.Texto
                End If

                Dim coluna As New DataGridViewTextBoxColumn()

                coluna.HeaderText = leAbreviatura
                ' The bare ID is both the answer key and the visibility key saved by the column
                ' chooser handler.
                coluna.Name = item.ID
                coluna.ReadOnly = True
                coluna.Visible = Dictionaries.Try(hashVisibilidades, item.ID, True)
                coluna.ToolTipText = item.Texto
                coluna.DisplayIndex = 0
                ' A new style per column, so the DarkRed fore colour FillGrid sets on single cells
                ' starts from a separate default.
                coluna.DefaultCellStyle = New DataGridViewCellStyle
                Me.DG.Columns.Add(coluna)
            End If
        Next

        ' Called before any row is added, so widths follow the new set of visible columns.
        ResizeColumns()
    End Sub

#End Region

    '... Só construir novamente  se o ano selecionado for diferente do anterior
    Public Sub Populate() Implements ImMenu.Populate

        '... SE não tiver ano letivo disponivel sair
        If UserSession.Get.AnoLetivo = 0 Then
            ' With no school year nothing is built and the whole control stays disabled until a
            ' later Populate finds one.
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
            Return
        End If
        Me.Enabled = True

        ' The view model must exist before BuildDesign, PreencheSituacao and FillGrid, which all
        ' read from it.
        vm = New MenuPropostasVM
        ' Both grids are rebuilt before the combos are filled, because PreencheSituacao already
        ' runs a data query and FillGrid needs the columns in place.
        BuildDesign()
        BuildDesignDinamizador()
        'Orden e Situação
        PreencheSituacao()
        ' The combos must be bound before FillGrid, which reads their SelectedValue.
        PreencheOrdem()

        btnAdicionar.Visible = vm.PodeCriarAtividades
        ' Mass actions are offered only to the Aprovador profile and changing the proponent only
        ' to Gestor.
        btMultitask.Visible = UserSession.Get.currentProfile.ID = Perfil.Aprovador.ID
        btTrocarProponente.Visible = UserSession.Get.currentProfile.ID = Perfil.Gestor.ID

        btWarnings.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.alert)
        btWarnings.BackgroundImageLayout = ImageLayout.Stretch

        ' Hidden by default; shown only for Aprovador when ValidationsService reports data for the
        ' year.
        btWarnings.Visible = False
        If UserSession.Get.currentProfile.ID = Perfil.Aprovador.ID Then
            Dim hasData = ValidationsService.TemDadosValidacoes(UserSession.Get.AnoLetivo)
            btWarnings.Visible = hasData
        End If

        '... Index
        funcApagar.SetBtDeleteTemplate()
        ' Each icon column gets its button template; FillGrid later replaces the icon per row with
        ' a blank or state-specific image.
        funcEditar.SetBtEditTemplate()
        funcDevolver.SetBtDevolucaoTemplate()
        funcAprovar.SetBtAprovacaoTemplate()
        funcAvaliar.SetBtAvaliacaoTemplate()
        funcPublicar.SetBtPublicacaoTemplate()
        dgtTemAnexo.SetBtAnexoTemplate()
        funcImprimir.SetBtImprimirTemplate()
        funcHistorico.SetBtHistoricoTemplate()
        funcCancelar.SetBtCancelarTemplate()
        funcLock.SetBtUnlockedTemplate()

        dgtAvalDino.SetBtAvaliacaoTemplate()

        ' Hides the action columns the profile can never use before rows are added.
        SetVisibilidade()
        FillGrid()

        'inicia filtro core
        dtpInicio.Value = New Date(UserSession.Get.AnoLetivo, 9, 1)
        ' For AnoLetivo = N the range runs from 1 September of N to 31 August of N+1. The pickers
        ' stay disabled until ckbDatas is checked, and the range reaches the view model only
        ' through SetFilterValues.
        dtpFim.Value = New Date(UserSession.Get.AnoLetivo + 1, 8, 31)
        dtpInicio.Enabled = False
        dtpFim.Enabled = False

        If UserSession.Get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Proponente.ID Then
            ' Proponente users get no proponent text filter.
            Me.txtProponente.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Binds cmbOrdem to a Key/Value table of the two TipoOrdem values, with the description shown
    ''' and the enum value as SelectedValue.
    ''' </summary>
    Private Sub PreencheOrdem()
        Dim tabelaDeCombos As New DataTable
        tabelaDeCombos.SetStructure()
        ' The newest-first entry is added first.
        tabelaDeCombos.Rows.Add(TipoOrdem.MaisRecenteParaMaisAntigo, TipoOrdem.MaisRecenteParaMaisAntigo.GetDescription)
        tabelaDeCombos.Rows.Add(TipoOrdem.MaisAntigoParaMaisRecente, TipoOrdem.MaisAntigoParaMaisRecente.GetDescription)

        RemoveHandler cmbOrdem.SelectedValueChanged, AddressOf cmbFiltro_SelectedValueChanged
        cmbOrdem.DataSource = tabelaDeCombos
        cmbOrdem.DisplayMember = "Value"
        cmbOrdem.ValueMember = "Key"
        ' DataSource is bound before the handler is attached, so this binding does not trigger
        ' FillGrid. The handler from an earlier call is removed first, since Populate runs again
        ' after mass actions and proponent changes.
        AddHandler cmbOrdem.SelectedValueChanged, AddressOf cmbFiltro_SelectedValueChanged
    End Sub
    ''' <summary>
    ''' Shared by cmbOrdem and cmbEstado, so changing either combo refills the grid at once.
    ''' </summary>
    Private Sub cmbFiltro_SelectedValueChanged(sender As Object, e As EventArgs)
        FillGrid()
    End Sub
    ''' <summary>
    ''' Builds the state filter from the data itself: the distinct answers to the given question ID
    ''' among the records GetAwsomeData returns. The list is computed only here, so it changes only
    ''' when Populate runs again.
    ''' </summary>
    Private Sub PreencheSituacao()
        Dim tabelaDeCombos As New DataTable
        tabelaDeCombos.SetStructure(Of String, String)
        ' The first entry shows the placeholder label "<Estado>".
        tabelaDeCombos.Rows.Add("", "<Estado>")

        ' Uses the newest-first order; the order does not affect the distinct set of states.
        Dim dsd = vm.GetAwsomeData("", TipoOrdem.MaisRecenteParaMaisAntigo, "")
        Dim eaist = dsd.Select(Function(l) l.GetAnswer("0cccd7e6-c9b0-40f7-a40f-cce2657b62be")).Distinct

        For Each estado As String In eaist
            tabelaDeCombos.Rows.Add(estado, estado)
        Next

        ' Same detach, bind and attach sequence as PreencheOrdem, so the binding causes no refill
        ' and repeated Populate calls leave one handler.
        RemoveHandler cmbEstado.SelectedValueChanged, AddressOf cmbFiltro_SelectedValueChanged
        cmbEstado.DataSource = tabelaDeCombos
        cmbEstado.DisplayMember = "Value"
        cmbEstado.ValueMember = "Key"
        AddHandler cmbEstado.SelectedValueChanged, AddressOf cmbFiltro_SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Fills DG with the filtered and ordered proposals (state, order and search of the toolbar), one
    ''' answer per question column, the activity in the row's Tag. An action the profile cannot take in
    ''' the row's state shows no icon; a published row shows the unpublish icon, a closed one the lock,
    ''' a row without attachments no attachment icon. The lower grid is filled again too.
    ''' </summary>
    Private Sub FillGrid()
        DG.Rows.Clear()
        ' A 1x1 bitmap stands in as a blank icon where an action must not appear.
        Dim semIcone As New Bitmap(1, 1)
        ' Action columns whose icon depends on the per-row permission map; history, print and
        ' attachment columns are not in this list.
        Dim acoes = {funcEditar, funcApagar, funcAvaliar, funcAprovar, funcDevolver, funcPublicar, funcCancelar, funcLock}

        ' The current combo values and search text are the filter, with any side-panel values
        ' already held by vm.
        For Each registo In vm.GetAwsomeData(cmbEstado.SelectedValue, cmbOrdem.SelectedValue, txtPesquisa.Text)
            Dim rWasFilled As New List(Of Integer)
            ' Values are added in column order, since Rows.Add maps array positions to columns;
            ' blank-header columns take Nothing so positions stay aligned.
            Dim dgrLinha As New List(Of Object)

            For Each col As DataGridViewColumn In DG.Columns
                If col.HeaderText.Trim = "" Then
                    dgrLinha.Add(Nothing)
                Else
                    Dim Resposta As String = registo.GetAnswer(col.Name)
                    ' An answer that TextValidator rejects is replaced by a placeholder, and its
                    ' column index is kept so the cell can be coloured after the row exists.
                    If TextValidator.ContainsInvalidCharacters(Resposta) Then
                        Resposta = "<Conteúdo impossível de apresentar (por exemplo, por conter caracteres, formatações ou símbolos  não representáveis).>"
                        rWasFilled.Add(col.Index)
                    End If
                    dgrLinha.Add(Resposta)
                End If
            Next

            DG.Rows.Add(dgrLinha.ToArray)
            ' The row object exists only after Rows.Add, so Tag and cell styles are set through
            ' LastRow.
            Dim linha = DG.LastRow
            linha.Tag = registo
            For Each coloredCellId In rWasFilled
                linha.Cells(coloredCellId).Style.ForeColor = Color.DarkRed
            Next

            ' Permissions depend on profile and the row's state. The map is indexed by column
            ' name, so it must hold a key for every action in acoes.
            Dim permissoes = New Permissoes().GetPermissions(UserSession.Get.currentProfile.ID, registo.EstadoAtivade)
            For Each acao In acoes
                If Not permissoes(acao.Name) Then linha.Cells(acao.Name).Value = semIcone
            Next
            ' A published row whose publish action is allowed shows the unpublish icon, since the
            ' same column toggles.
            If registo.Publicado AndAlso permissoes(funcPublicar.Name) Then linha.Cells(funcPublicar.Name).Value = MyResources.GetIcon(MyResourcesIcons.despublicar)
            ' Locked rows show the lock icon whatever the permission check set before.
            If registo.Locked Then linha.Cells(funcLock.Name).Value = MyResources.GetIcon(MyResourcesIcons.lock)
            If registo.Anexos.Count = 0 Then linha.Cells(dgtTemAnexo.Name).Value = semIcone
            linha.Height = 25
        Next

        lblNRegistos.Text = DG.Rows.Count & " registo(s)"
        ' The lower grid is refilled on every upper refill.
        FillDGDinamizadores()
    End Sub

    ''' <summary>Shows the activities still to be evaluated: the approved ones.</summary>
    Private Sub FillWithPorAval()
        ' The combo keys are the answer texts built in PreencheSituacao, so the enum's description
        ' is used instead of the enum value.
        cmbEstado.SelectedValue = PAAServices.Atividades.EstadoAtivade.Aprovada.GetDescription
        FillGrid()
    End Sub

    ''' <summary>
    ''' Fills the lower grid from GetAwsomeDinamizadoresData, which takes none of the toolbar
    ''' filters, and marks which rows the current user may still evaluate.
    ''' </summary>
    Private Sub FillDGDinamizadores()
        ' Widths are set before the rows are cleared and added.
        ResizeColumnsDinamizadores()
        DGDinamizador.Rows.Clear()

        ' The current user's existing evaluations, matched to rows by activity Id.
        Dim avaliacoes = AvaliacaoDinamizadorService.Get(UserSession.Get().IDUtilizador)

        For Each registo As PAAServices.Atividades.Atividade In vm.GetAwsomeDinamizadoresData
            Dim rWasFilled As New List(Of Integer)
            Dim dgrLinha As New List(Of Object)

            For Each col As DataGridViewColumn In DGDinamizador.Columns
                'bruteforce
                If col.HeaderText.Trim = "" Then
                    dgrLinha.Add(Nothing)
                Else
                    ' The suffix added in BuildDesignDinamizador is removed to get the question
                    ' ID.
                    Dim Resposta As String = registo.GetAnswer(col.Name.Replace("Dinamizador", ""))
                    If TextValidator.ContainsInvalidCharacters(Resposta) Then
                        Resposta = "<Conteúdo impossível de apresentar (por exemplo, por conter caracteres, formatações ou símbolos  não representáveis).>"
                        rWasFilled.Add(col.Index)
                    End If
                    dgrLinha.Add(Resposta)
                End If
            Next

            Dim hasEvaluated = avaliacoes.Find(Function(x) x.IdAtividade = registo.Id) IsNot Nothing

            DGDinamizador.Rows.Add(dgrLinha.ToArray)

            DGDinamizador.LastRow.Tag = registo
            'bruteforce
            For Each coloredCellId In rWasFilled
                DGDinamizador.LastRow.Cells(coloredCellId).Style.ForeColor = Color.DarkRed
            Next

            ' Evaluation is blocked when the user already evaluated the activity, when its state
            ' is neither Aprovado nor Avaliado, or when the current plan does not accept
            ' evaluations.
            If hasEvaluated OrElse Not Lists.IsIn(registo.EstadoAtivade, PAAServices.Atividades.EstadoAtivade.Aprovado, PAAServices.Atividades.EstadoAtivade.Avaliado) _
                OrElse Not UserSession.Get.currentPlano.AceitaAvaliacoes Then
                DGDinamizador.LastRow.Cells(dgtAvalDino.Name).Value = MyResources.GetIcon(MyResourcesIcons.avaliarBlock)
                ' Clearing Tag makes DGDinamizador_CellClick ignore the row completely, including
                ' the details view.
                DGDinamizador.LastRow.Tag = Nothing
            End If
            DGDinamizador.LastRow.Height = 25

        Next
        lblCount.Text = "Atividades a dinamizar (" & DGDinamizador.Rows.Count & ")"
    End Sub

    '... Preencher o formulário
    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click

        Dim user As UserSession = UserSession.Get
        ' Opens the proposal questionnaire for the session's year on a new activity seeded with
        ' the session's year, plan and user; saving goes through AtualizaDados.
        Dim v = New JPreencherQuestionario()
        v.PopulateForm(QuestionarioService.Get(user.AnoLetivo).
                            FirstOrDefault(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID),
                        New PAAServices.Atividades.Atividade With {.AnoLetivo = user.AnoLetivo,
                            .IDPlanoAnual = user.currentPlano.Id, .IDUtilizador = user.IDUtilizador, .NomeUtilizador = user.Nome},
                        False, False, False)
        AddHandler v.Gravou, AddressOf AtualizaDados
        v.ShowDialog()
    End Sub

    Private Sub DGVCorpoEducativo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick

        ' Header clicks and row-header clicks give negative indices and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            Dim this = UserSession.Get
            'que atividade estamos a editar/rever
            Dim R As PAAServices.Atividades.Atividade = TryCast(DG.Rows(e.RowIndex).Tag, PAAServices.Atividades.Atividade)
            ' Per-row permissions for the same profile and state that FillGrid used to blank
            ' icons, so a click on a blank icon does nothing.
            Dim permissoes As Dictionary(Of String, Boolean) = New Permissoes().GetPermissions(UserSession.Get.currentProfile.ID, R.EstadoAtivade)
            'coluna clicada
            Dim nomeColuna As String = DG.Columns(e.ColumnIndex).Name

            If nomeColuna = funcLock.Name Then
                ' Locking runs only when allowed and not already locked; closing is not offered
                ' for locked rows.
                If permissoes(funcLock.Name) AndAlso Not R.Locked Then
                    ' The confirmation shows how many participants have answered; the callback
                    ' gets e.RowIndex back from MyMsg.YN.
                    Dim nParticipantesAvaliaram = vm.GetNumeroDeRespostas(R.Id)

                    MyMsg.YN(
                        "Esta atividade foi avaliada por " & nParticipantesAvaliaram & " participante(s)." & vbNewLine & vbNewLine &
                        "A partir do momento em que se encerre a avaliação, os participantes na atividade deixam de poder submeter a sua avaliação. " & vbNewLine &
                        "Este procedimento não é reversível. Deseja continuar com o encerramento?", Sub(ByVal rIndex) ChangeToLockedState(rIndex), e.RowIndex)
                End If

            ElseIf nomeColuna = funcEditar.Name Then
                If permissoes(funcEditar.Name) Then
                    ' Approved activities open the editor with the fourth argument True; other
                    ' states pass False.
                    If R.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Aprovado Then
                        Dim v = New JPreencherQuestionario()
                        v.PopulateForm(QuestionarioService.Get(this.AnoLetivo) _
                                .FirstOrDefault(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID), R, False, True, False)
                        AddHandler v.Gravou, AddressOf AtualizaDados
                        v.ShowDialog()
                    Else
                        Dim v = New JPreencherQuestionario()
                        v.PopulateForm(QuestionarioService.Get(this.AnoLetivo) _
                                .FirstOrDefault(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID), R, False, False, False)
                        AddHandler v.Gravou, AddressOf AtualizaDados
                        v.ShowDialog()

                        ' For a returned activity, JMotivo is also shown with the stored reason
                        ' for its return.
                        If R.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Devolvido Then
                            Dim v2 = New JMotivo()
                            v2.Populate(R.MotivoDevolucaoText, R.EstadoAtivade)
                            v2.ShowDialog()
                        End If
                    End If
                End If
            ElseIf nomeColuna = funcApagar.Name Then
                If permissoes(funcApagar.Name) Then
                    ' Gestor users see a different confirmation text; both paths end in
                    ' ApagaAtividade.
                    If UserSession.Get.currentProfile.ID = Perfil.Gestor.ID Then
                        MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegistoGestor.GetDescription, Sub(ByVal rIndex) ApagaAtividade(rIndex), e.RowIndex)
                    Else
                        MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription, Sub(ByVal rIndex) ApagaAtividade(rIndex), e.RowIndex)
                    End If
                End If
            ElseIf nomeColuna = funcAvaliar.Name Then
                If permissoes(funcAvaliar.Name) Then
                    Dim v = New JPreencherQuestionario()
                    ' Evaluation uses the AutoAvaliacao questionnaire of the session's year
                    ' instead of the proposal one.
                    v.PopulateForm(QuestionarioService.Get(this.AnoLetivo) _
                                   .FirstOrDefault(Function(x) x.ID = PAAServices.Questionarios.AutoAvaliacao.ID), R, False, False, False)
                    AddHandler v.Gravou, AddressOf AtualizaDados
                    v.ShowDialog()
                End If
            ElseIf nomeColuna = funcAprovar.Name Then
                If permissoes(funcAprovar.Name) Then

                    Dim DatasCompletas = R.Datas
                    ' Each entry of R.Datas must have at least 10 characters; the first 10 are
                    ' taken as the day, and Substring throws on a shorter entry.
                    Dim Datas = (From x In DatasCompletas Select (x).Substring(0, 10)).ToList
                    ' Both lookups use those days; only the submitted-activities lookup also gets
                    ' R.Id.
                    Dim TodasDeGerirUMadate = PAAServices.Atividades.AtividadeService.GetDayActivities(Datas)
                    Dim TodasSubmetidas = PAAServices.Atividades.AtividadeService.GetDaySubmitedActivities(Datas, R.Id)
                    Dim aInform = TodasDeGerirUMadate.Count
                    Dim aSubmetidas = TodasSubmetidas.Count
                    ' With no activity on those days in either list, a plain confirmation is
                    ' enough; otherwise JWarningPropostaAprovador lists them first.
                    If aInform = 0 And aSubmetidas = 0 Then
                        If UserSession.Get.currentProfile.ID = Perfil.Aprovador.ID Then
                            ' The Aprovador sees a "Plurianual?" checkbox whose state reaches the
                            ' two-argument AlteraEstadoAprovado; other profiles validate instead
                            ' of approving.
                            Dim op = New MyYesOrNoMessageBoxWithOp(MyMsg.MyWarnings.ConfirmaAprovacaoAtividade.GetDescription, False, "Plurianual?", e.RowIndex)
                            AddHandler op.BotaoSimClicked, Sub(ByVal Ckb As Boolean, ByVal rIndex As Integer) AlteraEstadoAprovado(Ckb, rIndex)
                            op.ShowDialog()
                        Else
                            MyMsg.YN(
                                MyMsg.MyWarnings.ConfirmaValidacaoAtividade.GetDescription,
                                Sub(ByVal rIndex) AlteraEstadoValidado(rIndex),
                                e.RowIndex)
                        End If
                    Else
                        Dim b6 = New JWarningPropostaAprovador()
                        b6.Populate(TodasDeGerirUMadate,
                                    TodasSubmetidas,
                                    e.RowIndex)
                        If UserSession.Get.currentProfile.ID = Perfil.Aprovador.ID Then
                            ' The handler is chosen by profile exactly as in the branch without
                            ' conflicts.
                            AddHandler b6.Aprovar, AddressOf AlteraEstadoAprovado
                        Else
                            AddHandler b6.Aprovar, AddressOf AlteraEstadoValidado
                        End If
                        b6.ShowDialog()
                    End If
                End If
            ElseIf nomeColuna = funcDevolver.Name Then
                ' An Avaliado row is checked against the profile's overall permissions, not the
                ' per-state map, and goes back to approved; other states use the per-state map and
                ' open the return-reason dialog.
                If R.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Avaliado Then
                    If New Permissoes().GetAllICanDo(UserSession.Get.currentProfile.ID)(funcDevolver.Name) Then
                        MyMsg.YN(MyMsg.MyWarnings.ConfirmaReversaoDeAvalidadoParaAprovado.GetDescription, Sub(ByVal rIndex) AlteraEstadoDeAvaliadoParaAprovado(rIndex), e.RowIndex)
                    End If
                ElseIf permissoes(funcDevolver.Name) Then
                    MyMsg.YN(MyMsg.MyWarnings.ConfirmaDevolveAtividade.GetDescription, Sub(ByVal rIndex) AlteraEstadoDevolvido(rIndex), e.RowIndex)
                End If
            ElseIf nomeColuna = funcPublicar.Name Then
                If permissoes(funcPublicar.Name) Then
                    If R.Publicado Then
                        ' The same callback serves both texts; which confirmation appears depends
                        ' only on R.Publicado.
                        MyMsg.YN(MyMsg.MyWarnings.ConfirmaDespublicaAtividade.GetDescription, Sub(ByVal rIndex) AlteraEstadoPublicado(rIndex), e.RowIndex)
                    Else
                        MyMsg.YN(MyMsg.MyWarnings.ConfirmaPublicaAtividade.GetDescription, Sub(ByVal rIndex) AlteraEstadoPublicado(rIndex), e.RowIndex)
                    End If
                End If
            ElseIf nomeColuna = funcHistorico.Name Then
                ' History, print and attachments have no permission check; every row can use them.
                MostraEventos(e.RowIndex)
            ElseIf nomeColuna = funcCancelar.Name Then
                If permissoes(funcCancelar.Name) Then
                    MyMsg.YN(MyMsg.MyWarnings.ConfirmaCancelarAtividade.GetDescription, Sub(ByVal rIndex) AlteraEstadoCancelado(rIndex), e.RowIndex)
                End If
            ElseIf nomeColuna = funcImprimir.Name Then
                Dim f As New JImpressoes()

                ' The print dialog gets the clicked activity plus the whole list under the current
                ' filters.
                f.Populate(R, vm.GetAwsomeData(cmbEstado.SelectedValue, cmbOrdem.SelectedValue, txtPesquisa.Text))
                f.ShowDialog()
            ElseIf nomeColuna = dgtTemAnexo.Name Then
                Dim viewDocs = New JUpload()
                viewDocs.PopulateForm(FicheiroService.Get(R.Anexos), True)
                viewDocs.ShowDialog()

                'complete details
            Else
                ' Any other column, question columns included, publishes a details request on the
                ' bus for this session.
                Bus.Publish(New ShowDetails(Me.SessionId, R))
            End If
        End If
    End Sub
    Private Sub MostraEventos(ByVal rIndex As Integer)
        Dim v As PAAServices.Atividades.Atividade = TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade)

        Dim myHistorico = New JHistorico()
        myHistorico.Populate(v)
        myHistorico.ShowDialog()
    End Sub

    ''' <summary>
    ''' JMotivoCancelamento takes the activity, the row index and vm, and raises MotivoEscolhido
    ''' with the index to refill and reselect.
    ''' </summary>
    Private Sub AlteraEstadoCancelado(ByVal rIndex As Integer)
        Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade)
        Dim mes = New JMotivoCancelamento()
        mes.Populate(atividade, rIndex, vm)
        AddHandler mes.MotivoEscolhido, AddressOf RefreshWithSelect
        mes.ShowDialog()
    End Sub

    ''' <summary>
    ''' After FillGrid the index selects whatever row now holds that position, if it is still
    ''' below the new row count.
    ''' </summary>
    Private Sub RefreshWithSelect(ByVal rIndex As Integer)
        ' The grid is refilled from data, so the row at rIndex may now hold a different activity
        ' when the state change moved rows.
        FillGrid()
        If rIndex < DG.Rows.Count Then DG.CurrentCell = DG.Rows(rIndex).Cells(0)
    End Sub


    Private Sub ChangeToLockedState(rIndex As Integer)
        ' Each state-change callback below reads the activity from the row's Tag at the index
        ' captured when the confirmation was opened, then refills with reselection.
        vm.LockAtividade(TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade))
        RefreshWithSelect(rIndex)
    End Sub
    Private Sub AlteraEstadoValidado(rIndex As Integer)
        vm.ValidaAtividade(TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade))
        RefreshWithSelect(rIndex)
    End Sub
    Private Sub AlteraEstadoAprovado(ByVal rIndex As Integer)
        Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade)
        ' Keeps the activity's stored Plurianual value; the overload below takes it from the
        ' confirmation checkbox.
        vm.AprovaAtividade(atividade, atividade.Plurianual)
        RefreshWithSelect(rIndex)
    End Sub
    Private Sub AlteraEstadoAprovado(ByVal ckOp As Boolean, ByVal rIndex As Integer)
        Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade)
        vm.AprovaAtividade(atividade, ckOp)
        RefreshWithSelect(rIndex)
    End Sub
    Private Sub AlteraEstadoDeAvaliadoParaAprovado(ByVal rIndex As Integer)
        Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade)
        ' Going back from Avaliado reuses the approval call with the stored Plurianual value.
        vm.AprovaAtividade(atividade, atividade.Plurianual)
        RefreshWithSelect(rIndex)
    End Sub
    Private Sub AlteraEstadoDevolvido(ByVal rIndex As Integer)
        Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade)

        ' The dialog gets vm so the return can be recorded there; on MotivoEscolhido the grid is
        ' refilled and the row reselected.
        Dim md = New JMotivo()
        md.Populate(atividade, rIndex, vm)
        AddHandler md.MotivoEscolhido, AddressOf RefreshWithSelect
        md.ShowDialog()
    End Sub
    Private Sub AlteraEstadoPublicado(ByVal rIndex As Integer)
        vm.PublicaAtividade(TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade))
        RefreshWithSelect(rIndex)
    End Sub
    Private Sub ApagaAtividade(ByVal rIndex As Integer)
        vm.RemoveAtividade(TryCast(DG.Rows(rIndex).Tag, PAAServices.Atividades.Atividade))
        ' The row is removed in place instead of refilling, so other rows keep their positions.
        DG.Rows.Remove(DG.Rows(rIndex))
    End Sub

    '... Reload RowContent
    Private Sub AtualizaDados(ByVal atividade As PAAServices.Atividades.Atividade)
        ' Saves through the view model and refills without reselecting.
        vm.AtualizaAtividade(atividade)
        FillGrid()

    End Sub

    Private Sub DG_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If Not DataGrids.SkipCellClick(DG, e) Then
            ' Only a double-click on the state question's column (the ID PreencheSituacao reads)
            ' can revert a state.
            If DG.Columns(e.ColumnIndex).Name = "0cccd7e6-c9b0-40f7-a40f-cce2657b62be" Then

                Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.Rows(e.RowIndex).Tag, PAAServices.Atividades.Atividade)

                ' Only Gestor users may revert, and only from Avaliado; the confirmation passes
                ' the activity itself, not the row index.
                If atividade.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Avaliado And UserSession.Get.currentProfile.ID = Perfil.Gestor.ID Then

                    MyMsg.YN("Deseja reverter o estado da atividade.",
                             Sub(ByVal dto) ReverteEstado(dto),
                             atividade)
                End If
            End If
        End If
    End Sub

    '... Reload RowContent
    Private Sub ReverteEstado(ByVal dto As PAAServices.Atividades.Atividade)
        ' Refills without reselecting, so the current row may change.
        vm.ReverteEstadoParaAprovado(dto)
        FillGrid()

    End Sub

    Private Sub DGVAtividades_ColumnChooserColumnsVisibilityChanged(sender As Object, e As ColumnChooserColumnsVisibilityChangedEventArgs) Handles DG.ColumnChooserColumnsVisibilityChanged
        ' Changed columns are merged into the stored map, so columns not touched in this dialog
        ' keep their earlier choice.
        Dim hashColumVisiable As Dictionary(Of String, Boolean) = vm.GetVisibilidade(Me.Name)
        e.ChangedColumnsVisibility.ForEach(Sub(x) hashColumVisiable(x.Name) = x.Visible)
        vm.SaveVisibilidade(hashColumVisiable, Me.Name)
        ResizeColumns()
        ' The lower grid is rebuilt to apply the same visibility; the rebuild resets the panel to
        ' lowerDGHeight, which was saved when the picker was opened.
        BuildDesignDinamizador()
        FillDGDinamizadores()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunas.Click
        ' Saved first because the visibility handler rebuilds the lower grid and resets its panel
        ' to this height.
        lowerDGHeight = PADinamizador.Height
        DG.ShowColumnPickerDialog()
    End Sub

    Private Sub SetVisibilidade()
        ' Profile-wide permissions, not per state; the history, print and attachment columns are
        ' never hidden here.
        Dim hash As Dictionary(Of String, Boolean) = New Permissoes().GetAllICanDo(UserSession.Get.currentProfile.ID)
        funcAvaliar.Visible = hash(funcAvaliar.Name)
        funcEditar.Visible = hash(funcEditar.Name)
        funcApagar.Visible = hash(funcApagar.Name)
        funcDevolver.Visible = hash(funcDevolver.Name)
        funcAprovar.Visible = hash(funcAprovar.Name)
        funcPublicar.Visible = hash(funcPublicar.Name)
        funcCancelar.Visible = hash(funcCancelar.Name)
        funcLock.Visible = hash(funcLock.Name)
    End Sub

    Private Sub DGVAtividades_Resize(sender As Object, e As EventArgs) Handles DG.Resize
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Divides the form's width among the upper grid's visible question columns. Icon columns get
    ''' 22 each and the special ID column 35.
    ''' </summary>
    Public Sub ResizeColumns()

        'only ever treats 11 tops columns (others are custom questions)
        Dim mClosedColumns = New List(Of Integer)({
                                                      funcEditar.Index,
                                                      funcApagar.Index,
                                                      funcDevolver.Index,
                                                      funcAprovar.Index,
                                                      funcPublicar.Index,
                                                      funcAvaliar.Index,
                                                      dgtTemAnexo.Index,
                                                      funcHistorico.Index,
                                                      funcImprimir.Index,
                                                      funcCancelar.Index,
                                                        funcLock.Index
                                                      })

        '1-get space
        dgtScroll.Width = 20
        ' From the first resize on, the scroll column, the icon columns and the special ID column
        ' cannot be hidden through the column picker.
        dgtScroll.IsExcludedFromColumnChooser = True

        'get space from stadinf columns
        Dim tS = 0

        ' A fixed deduction of 125 for margins and reserved space, taken from Me.Width rather than
        ' the grid's width.
        tS += 10
        tS += 20
        tS += 40
        tS += 20
        tS += 35

        Dim spaceToFill As Integer = Me.Width - tS

        Dim mClosedColsQ = 0
        Dim mOpenColsQ = 0
        For Each item As DataGridViewColumn In DG.Columns
            ' The scroll column, hidden columns and the fixed-width ID column are not counted.
            If item.Index <> dgtScroll.Index AndAlso item.Visible AndAlso item.Name <> "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
                If mClosedColumns.Contains(item.Index) Then
                    mClosedColsQ += 1
                Else
                    mOpenColsQ += 1
                End If
            End If
        Next

        Dim bSecureForOpens As Integer
        Dim mDoubleFill As Double 'prima cut
        Dim mWholeFillToDist As Double 'prima trunculation of filling 
        ' With no open column visible nothing is resized, which also avoids dividing by zero.
        If mOpenColsQ <> 0 Then
            bSecureForOpens = mClosedColsQ * 22
            ' With Me.Width 1000, 11 icon columns and 4 open ones: fill = 875, reserved = 242,
            ' share = 633 / 4 = 158.25.
            mDoubleFill = (spaceToFill - bSecureForOpens) / mOpenColsQ
            mWholeFillToDist = Math.Floor(mDoubleFill)
            ' The fractional remainder, here 0.25 x 4 = 1, is rounded to Integer and given to the
            ' first open column: 159 + 3 x 158 = 633.
            Dim pendingFill% = ((mDoubleFill - mWholeFillToDist) * mOpenColsQ) 'extra copper to state column

            Dim opensTreated As Integer = 0

            For Each coluna As DataGridViewColumn In DG.Columns
                If coluna.Visible AndAlso coluna.Index <> dgtScroll.Index Then
                    If coluna.Name = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
                        coluna.IsExcludedFromColumnChooser = True
                        coluna.Width = 35
                    ElseIf mClosedColumns.Contains(coluna.Index) Then
                        coluna.IsExcludedFromColumnChooser = True
                        coluna.Width = 22
                    Else
                        opensTreated += 1
                        If opensTreated = 1 Then
                            coluna.Width = (mWholeFillToDist + pendingFill)
                        Else
                            coluna.Width = mWholeFillToDist
                        End If
                    End If
                End If
            Next
            DG.Update()
        End If


    End Sub

    ''' <summary>
    ''' The same division for the lower grid, with no icon columns to reserve and the evaluation
    ''' column's current width also deducted.
    ''' </summary>
    Public Sub ResizeColumnsDinamizadores()

        '1-get space
        'get space from stadinf columns
        Dim tS = 0

        tS += 10
        tS += 20
        tS += 40
        tS += 20
        tS += 35
        tS += dgtAvalDino.Width

        Dim spaceToFill As Integer = Me.Width - tS

        '2-fill open cols AccToSpace
        dgtScroll2.Width = 20
        dgtScroll2.IsExcludedFromColumnChooser = True

        Dim columnOpens = 0

        For Each item As DataGridViewColumn In DGDinamizador.Columns
            ' The ID column with the suffix is excluded from the count and fixed at 35 below.
            If item.Visible AndAlso item.Index <> dgtAvalDino.Index AndAlso item.Index <> dgtScroll2.Index AndAlso item.Name <> "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" & "Dinamizador" Then
                columnOpens += 1
            End If
        Next

        ' Without a visible open column nothing is divided, so widths stay as they were.
        If columnOpens = 0 Then Exit Sub

        'apply data
        Dim mDoubleFill As Double = spaceToFill / columnOpens  'prima cut
        Dim mWholeFillToDist As Double = Math.Floor(mDoubleFill) 'prima trunculation of filling 
        ' The rounded leftover goes to the first open column so the widths add up to spaceToFill.
        Dim pendingFill% = ((mDoubleFill - mWholeFillToDist) * columnOpens) 'extra copper to state column


        Dim opensTreated As Integer = 0
        For Each coluna As DataGridViewColumn In DGDinamizador.Columns
            If coluna.Visible AndAlso coluna.Index <> dgtAvalDino.Index AndAlso coluna.Index <> dgtScroll2.Index Then
                'need care with firstColumn as my pending goes there
                If coluna.Name = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" & "Dinamizador" Then
                    coluna.IsExcludedFromColumnChooser = True
                    coluna.Width = 35
                Else
                    opensTreated += 1
                    If opensTreated = 1 Then
                        coluna.Width = (mWholeFillToDist + pendingFill)
                    Else
                        coluna.Width = mWholeFillToDist
                    End If
                End If

            End If
        Next
        DGDinamizador.Update()

    End Sub
    Private Sub btPesquisa_Click(sender As Object, e As EventArgs) Handles btPesquisa.Click
        FillGrid()
    End Sub

    Private Sub txtPesquisa_EnterKeyDown(objSender As Object, objArgs As KeyEventArgs) Handles txtPesquisa.EnterKeyDown
        FillGrid()
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles lblCount.Click
        ' Each click on the count label makes the lower panel 150 taller.
        PADinamizador.Height += 150
    End Sub

    Private Sub DGDinamizador_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGDinamizador.CellClick
        ' Rows whose Tag was cleared in FillDGDinamizadores or ChangeIcon ignore every click.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso DGDinamizador.Rows(e.RowIndex).Tag IsNot Nothing Then
            Dim R As PAAServices.Atividades.Atividade = TryCast(DGDinamizador.Rows(e.RowIndex).Tag, PAAServices.Atividades.Atividade)

            If DGDinamizador.Columns(e.ColumnIndex).Name = dgtAvalDino.Name Then
                Dim v = New JPreencherQuestionarioDinamizador()
                v.PopulateForm(R)
                ' ChangeIcon marks CurrentRow, so it relies on the clicked row still being current
                ' when the questionnaire is submitted.
                AddHandler v.Submeteu, AddressOf ChangeIcon
                v.ShowDialog()
            Else
                'complete details
                Bus.Publish(New ShowDetails(Me.SessionId, R))
            End If
        End If
    End Sub

    Private Sub ChangeIcon()
        ' Mirrors the blocked state FillDGDinamizadores gives already-evaluated rows, without a
        ' refill.
        DGDinamizador.CurrentRow.Cells(dgtAvalDino.Name).Value = MyResources.GetIcon(MyResourcesIcons.avaliarBlock)
        DGDinamizador.CurrentRow.Tag = Nothing
    End Sub

    Private Sub btMultitask_Click(sender As Object, e As EventArgs) Handles btMultitask.Click
        Dim v = New JMultiTask()
        ' The mass-action dialog gets the list under the current filters; any change reruns
        ' Populate, which rebuilds both grids and combos.
        v.Populate(vm.GetAwsomeData(cmbEstado.SelectedValue, cmbOrdem.SelectedValue, txtPesquisa.Text))

        AddHandler v.ChangesMade, AddressOf Populate

        v.ShowDialog()
    End Sub

    Private Sub btTrocarProponente_Click(sender As Object, e As EventArgs) Handles btTrocarProponente.Click
        ' Acts on the current row, not on a click; without a row or an activity in Tag nothing
        ' opens.
        If DG.CurrentRow IsNot Nothing Then
            Dim atividade As PAAServices.Atividades.Atividade = TryCast(DG.CurrentRow.Tag, PAAServices.Atividades.Atividade)
            If atividade IsNot Nothing Then
                Dim ebd = New JProponente
                ebd.Populate(atividade)
                AddHandler ebd.ProponenteChanged, AddressOf Populate
                ebd.ShowDialog()
            End If
        End If

    End Sub

    Private Sub txtPesquisa_GotFocus(sender As Object, e As EventArgs) Handles txtPesquisa.GotFocus
        ' The side filter panel opens whenever the search box gets focus and closes only through
        ' btClearFilter.
        PAFiltragem.Visible = True
    End Sub

    Private Sub btFilterSet_Click(sender As Object, e As EventArgs) Handles btFilterSet.Click
        ' Filter values are pushed to vm before the refill reads them.
        SetFilterValues()
        FillGrid()
    End Sub
    Private Sub btClearFilter_Click(sender As Object, e As EventArgs) Handles btClearFilter.Click
        ckbDatas.Checked = False
        ' The pickers are reset to today, and the grid is not refilled here; the cleared filters
        ' take effect on the next FillGrid.
        dtpInicio.Value = Now
        dtpFim.Value = Now
        ckbPlurianuais.Checked = False
        txtProponente.Text = ""
        SetFilterValues()
        PAFiltragem.Visible = False
        DG.Focus()
    End Sub

    Private Sub SetFilterValues()
        If ckbDatas.Checked Then
            vm.SetFiltroDates(dtpInicio.Value, dtpFim.Value)
        Else
            ' With ckbDatas unchecked the same fixed date is passed as both start and end.
            vm.SetFiltroDates(New Date(1900, 1, 1), New Date(1900, 1, 1))
        End If


        vm.SetPlurianual(ckbPlurianuais.Checked)
        ' The proponent text is passed as typed, without trimming.
        vm.SetProponente(txtProponente.Text)

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Bus.Publish(New ShowObjectivos(Me.SessionId))
    End Sub

    Private Sub ckbDatas_CheckedChanged(sender As Object, e As EventArgs) Handles ckbDatas.CheckedChanged
        dtpInicio.Enabled = ckbDatas.Checked
        dtpFim.Enabled = ckbDatas.Checked

    End Sub

    Private Sub ShowNotifications()
        Dim obr = New JValidacoes
        obr.Populate()
        ' The dialog opens only when JValidacoes reports data; it can open mass actions through
        ' the same button path, or filter to approved activities.
        If obr.temDados Then
            AddHandler obr.OpenMultiTask, AddressOf OpenMultiTask
            AddHandler obr.PorAvaliar, AddressOf FillWithPorAval
            obr.ShowDialog()
        End If
    End Sub

    Private Sub OpenMultiTask()
        ' Goes through the button so the same handler and filtered list are used.
        btMultitask.PerformClick()
    End Sub
    Private Sub btWarnings_Click(sender As Object, e As EventArgs) Handles btWarnings.Click
        ShowNotifications()
    End Sub

    Private Sub DGDinamizador_Resize(sender As Object, e As EventArgs) Handles DGDinamizador.Resize
        ' Both grids' widths come from Me.Width, not from the grid's own width.
        ResizeColumnsDinamizadores()
    End Sub

    Private Sub Splitter1_ClientSplitterMoved(objSender As Object, objArgs As Client.ClientEventArgs) Handles Splitter1.ClientSplitterMoved
        ResizeColumnsDinamizadores()
    End Sub

    Private Sub DG_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles DG.SortCompare
        ' Only the special ID column is compared through SortCompareInt; other columns are left to
        ' the grid's default comparison.
        If e.Column.Name = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
            UiExtensions.SortCompareInt(DG, e)
        End If
    End Sub

    Private Sub DGDinamizador_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles DGDinamizador.SortCompare
        ' The same rule for the lower grid, where the column carries the suffix.
        If e.Column.Name = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" & "Dinamizador" Then
            UiExtensions.SortCompareInt(DGDinamizador, e)

        End If
    End Sub


End Class
