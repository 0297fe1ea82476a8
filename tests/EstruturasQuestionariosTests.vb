' Runs the Gestor's Estruturas and Questionários screens end to end: each test builds a fresh
' program, logs in through AbreMenu, drives controls looked up by name, and then checks both the
' screen and the data read back through the services. Espera pumps the host's events so that list
' view cells get their controls. QuandoAberto answers a modal dialog from inside the host's wait
' for it to close, so it must be registered before the click that opens the dialog. Evento and the
' label click raise protected handlers by reflection, as a real click would.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Hosting
Imports PAAServices.Atividades
Imports PAAServices.Estruturas
Imports PAAServices.PlanosAnuais
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores
Imports Resposta = PAAServices.Questionarios.PerguntaComRespostas.Resposta
Imports SWF = System.Windows.Forms

''' <summary>Configurações › Estruturas and Questionários, as a Gestor uses them.</summary>
Public Class EstruturasQuestionariosTests

    ''' <summary>
    ''' The school year every test works in unless it passes another; AbreMenu, Guardado and
    ''' NovaAtividade default to it.
    ''' </summary>
    Private Const Ano As Integer = 2024
    ''' <summary>
    ''' The one password every account in these tests is created and logged in with.
    ''' </summary>
    Private Const Senha As String = "Segredo#1"

#Region "Helpers"

    ''' <summary>A Gestor logged in with the year chosen (as the Header does), and the menu screen opened as Inicial opens it.</summary>
    Private Shared Function AbreMenu(Of T As {UserControl, ImMenu, New})(ByRef host As DesktopHost, Optional anoLetivo As Integer = Ano) As T
        ' Login hands back a new host through ByRef, so the caller works in the host the menu
        ' lives in; the session's year, profile and plan are then set directly instead of being
        ' chosen on screen.
        host = Login("gestora", Senha)
        UserSession.Get().AnoLetivo = anoLetivo
        UserSession.Get().currentProfile = Perfil.Gestor
        UserSession.Get().currentPlano = PlanoAnualService.GetByAnoLetivo(anoLetivo)
        ' Docked with Fill inside a form of fixed size, the menu gets definite bounds before it is
        ' shown and populated.
        Dim janela As New Form With {.Size = New Drawing.Size(1100, 600)}
        Dim menu As New T With {.Dock = DockStyle.Fill}
        janela.Controls.Add(menu)
        janela.Show()
        ' Populate runs only once the menu sits in a shown form, and Espera then lets the rows
        ' build their cell controls before any caller looks them up.
        menu.Populate()
        Espera(host)
        Return menu
    End Function

    ''' <summary>Lets the list views place the controls of their cells.</summary>
    Private Shared Sub Espera(host As DesktopHost)
        ' Three rounds of DoEvents with a 120 ms sleep, then a final DoEvents: about 360 ms of
        ' waiting on every call.
        For i = 1 To 3
            host.DoEvents()
            Threading.Thread.Sleep(120)
        Next
        host.DoEvents()
    End Sub

    ''' <summary>The controls of a type in the cells of the item (tagged with the item or with its object), in column order.</summary>
    Private Shared Function Celulas(Of T As Class)(lv As ListView, item As SWF.ListViewItem) As List(Of T)
        ' A control belongs to the row when its Tag is the item itself or the item's bound object.
        ' The order is the ListView's own Controls order, and Celula's n indexes this filtered
        ' list, so n counts controls of type T only.
        Return lv.Controls.OfType(Of T)().Where(Function(c)
                                                    ' T is constrained only to Class, so it goes through
                                                    ' Object before it can be converted to a Control to
                                                    ' read its Tag.
                                                    Dim tag = CType(CObj(c), SWF.Control).Tag
                                                    Return tag Is item OrElse tag Is item.Tag
                                                End Function).ToList()
    End Function

    Private Shared Function Celula(Of T As Class)(lv As ListView, item As Integer, n As Integer) As T
        ' For example, Celula(Of Button)(lv, 0, 1) is the second button of the first row; an n
        ' past the end throws ArgumentOutOfRangeException.
        Return Celulas(Of T)(lv, lv.Items(item))(n)
    End Function

    ''' <summary>The row of the questionnaire editor that shows the question.</summary>
    Private Shared Function Linha(lv As ListView, texto As String) As SWF.ListViewItem
        ' Single throws when no row, or more than one row, shows the text, so each question text a
        ' test looks for must be unique in the editor.
        Return lv.Items.Cast(Of SWF.ListViewItem)().Single(Function(i) CType(i.Tag, Pergunta).Texto = texto)
    End Function

    ''' <summary>Answers a dialog that a caller shows inside Using … End Using (its Dispose waits until it closes).</summary>
    Private Shared Sub QuandoAberto(Of T As Form)(acao As Action(Of T))
        ' feito keeps the action from running a second time if another wait arrives before the
        ' handler is removed.
        Dim feito = False
        Dim h As DesktopHost.WaitingForCloseEventHandler = Nothing
        ' h starts as Nothing so that the lambda can refer to itself when it removes its own
        ' registration.
        h = Sub(f)
                ' Waits for forms of other types pass through untouched and leave the handler
                ' registered; only the first form of type T gets the action.
                If feito OrElse TypeOf f IsNot T Then Return
                feito = True
                ' The handler is removed before the action runs, so forms that the action itself
                ' opens and waits on do not come back into this handler.
                RemoveHandler DesktopHost.WaitingForClose, h
                acao(DirectCast(f, T))
            End Sub
        ' WaitingForClose is a shared event, so the handler is registered before the click that
        ' shows the dialog, and it stays registered until a form of type T waits.
        AddHandler DesktopHost.WaitingForClose, h
    End Sub

    ''' <summary>Raises a grid event (OnCellClick ...) on a row as the user's action would.</summary>
    Private Shared Sub Evento(grid As DataGridView, metodo As String, coluna As String, linha As Integer)
        ' CurrentCell is set first, so the handler sees the same current row that a click would
        ' have made current.
        grid.CurrentCell = grid.Rows(linha).Cells(coluna)
        ' OnCellClick and the like are protected members of the Windows Forms DataGridView, so
        ' they can only be reached through reflection with an instance, non-public lookup.
        GetType(SWF.DataGridView).GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(grid, {New DataGridViewCellEventArgs(grid.Columns(coluna).Index, linha)})
    End Sub

    Private Shared Sub ResponderSim(host As DesktopHost)
        ' Last answers the confirmation opened most recently when several are open.
        Find(Of Button)(host.OpenForms.OfType(Of MyYesOrNoMessageBox).Last(), "BtSim").PerformClick()
        host.DoEvents()
    End Sub

    ''' <summary>The year's questionnaire as stored.</summary>
    Private Shared Function Guardado(id As String, Optional anoLetivo As Integer = Ano) As Questionario
        ' The questionnaire is read back through the service, so assertions check what was stored
        ' and not what the screen holds; Single throws if the year has no questionnaire with that
        ' ID.
        Return QuestionarioService.Get(anoLetivo).Single(Function(q) q.ID = id)
    End Function

    ''' <summary>The questionnaire editor the menu shows for the chosen questionnaire.</summary>
    Private Shared Function Editor(menu As MenuQuestionarios, host As DesktopHost, id As String) As CriarEditarQuestionario
        Dim cbx = Find(Of ComboBox)(menu, "cbxQuestionario")
        ' The value is set only when it differs; when it is already selected, the editor that is
        ' already shown is returned.
        If CStr(cbx.SelectedValue) <> id Then cbx.SelectedValue = id
        Espera(host)
        ' Single fails unless the panel holds exactly one editor once the change has been handled.
        Return Find(Of SWF.Control)(menu, "pnlWrap").Controls.OfType(Of CriarEditarQuestionario)().Single()
    End Function

    ''' <summary>A fresh program with a Gestor and the year's plan.</summary>
    Private Shared Sub PreparaPlano(ParamArray anos As Integer())
        ' Every year passed gets a plan of its own; the recovery test needs plans for the previous
        ' year and for this one.
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        For Each a In anos
            PlanoAnualService.Save(New PlanoAnual With {.AnoLetivo = a, .Nome = "PAA " & a})
        Next
    End Sub

    ''' <summary>The proposal's question that names the activity.</summary>
    Private Shared ReadOnly Property Designacao As String
        Get
            ' Looked up in the default questionnaire on every access; First throws if the proposal
            ' has no question with this text.
            Return QuestionarioService.QuestionarioDefault().First(Function(q) q.ID = Proposta.ID).
                Perguntas.First(Function(p) p.Texto = "Designação da atividade").ID
        End Get
    End Property

    ''' <summary>An activity of the year whose proposal names the structure.</summary>
    Private Shared Function NovaAtividade(nome As String, e As Estrutura, Optional plurianual As Boolean = False) As Atividade
        Dim atv As New Atividade With {.AnoLetivo = Ano, .Plurianual = plurianual}
        ' The designation answer has an empty ID and only a text, while the structure answer
        ' carries the structure's Id as a string together with its name, which the rename test
        ' later reads back.
        atv.Questionario(Designacao) = New List(Of Resposta) From {New Resposta With {.ID = "", .ValorText = nome}}
        atv.Questionario(Proposta.Estrutura) = New List(Of Resposta) From {New Resposta With {.ID = CStr(e.Id), .ValorText = e.Nome}}
        ' The saved activity that is returned is the one the tests keep and compare by Id.
        Return AtividadeService.Save(atv)
    End Function

    ''' <summary>The file the last download notice names.</summary>
    Private Shared Function Descarregado(host As DesktopHost) As String
        ' Every open form is searched for a txtMsg box, and the last box whose text starts with
        ' the download prefix is kept.
        Dim aviso = host.OpenForms.Select(Function(f) f.Controls.Find("txtMsg", True).FirstOrDefault()).
            LastOrDefault(Function(t) t IsNot Nothing AndAlso t.Text.StartsWith("Ficheiro descarregado:"))
        Assert.True(aviso IsNot Nothing, "no download")
        ' The path is the second line of the notice; a notice with a single line throws
        ' IndexOutOfRangeException.
        Return aviso.Text.Split({Environment.NewLine}, StringSplitOptions.None)(1)
    End Function

    ''' <summary>The entries the open log viewer lists with the filter of one action ticked (Nothing: all of them).</summary>
    Private Shared Function Registos(host As DesktopHost, acao As LogId?) As List(Of String)
        Dim viewer = host.OpenForms.OfType(Of JLogViewer).Last()
        For Each c In Find(Of SWF.Control)(viewer, "flowFiltros").Controls.OfType(Of CheckBox)()
            ' With no action, every filter box is ticked; otherwise only the box whose Tag equals
            ' that LogId. For example, LogId.CriaPergunta leaves just the creation filter on.
            c.Checked = Not acao.HasValue OrElse CType(c.Tag, LogId) = acao.Value
        Next
        ' Each entry is the first cell of a grid row, read after the ticks have filtered the grid.
        Return Find(Of DataGridView)(viewer, "DG").Rows.Cast(Of SWF.DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToList()
    End Function

#End Region

#Region "Estruturas"

    <Fact>
    Public Sub GestorMaintainsStructures()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        ' CreateUser returns the user's id, which the combo boxes take as SelectedValue and which
        ' the stored structure is compared against.
        Dim vera = CreateUser("vera", Senha, Perfil.Proponente)
        Dim carlos = CreateUser("carlos", Senha, Perfil.Proponente)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuEstruturas)(host)
        Dim lv = Find(Of ListView)(menu, "LV")
        ' A new row is inserted at index 0, so row 0 is the structure being added.
        Find(Of Button)(menu, "btnAdicionar").PerformClick()
        Espera(host)
        Celula(Of TextBox)(lv, 0, 0).Text = "Departamento de Línguas"
        ' The first combo box of the row holds the user stored as IDUtilizador, and the second
        ' holds the coordinator; the profile checks at the end rely on this.
        Celula(Of ComboBox)(lv, 0, 0).SelectedValue = vera
        Celula(Of ComboBox)(lv, 0, 1).SelectedValue = carlos
        Find(Of Button)(menu, "btnGuardar").PerformClick()
        Espera(host)

        ' A second one (new rows come first), and the first renamed.
        Find(Of Button)(menu, "btnAdicionar").PerformClick()
        Espera(host)
        Celula(Of TextBox)(lv, 0, 0).Text = "Clube de Ciência"
        ' After the second addition, the first structure has moved down to row 1.
        Celula(Of TextBox)(lv, 1, 0).Text = "Departamento de Línguas e Humanidades"
        Find(Of Button)(menu, "btnGuardar").PerformClick()
        Espera(host)
        Assert.Equal({"Clube de Ciência", "Departamento de Línguas e Humanidades"}, EstruturaService.Get(Ano).Select(Function(x) x.Nome))

        ' Dragged back on top.
        Dim origem = CType(lv.Items(1), ListViewItem), destino = CType(lv.Items(0), ListViewItem)
        ' Dropping row 1 onto row 0 only reorders the list; the new order reaches storage with the
        ' save that follows.
        destino.OnDragDrop(New DragDropEventArgs(origem, destino))
        Find(Of Button)(menu, "btnGuardar").PerformClick()
        Espera(host)
        Dim lista = EstruturaService.Get(Ano)
        Assert.Equal({"Departamento de Línguas e Humanidades", "Clube de Ciência"}, lista.Select(Function(x) x.Nome))
        ' Ordem is numbered from 1 in the order the list shows.
        Assert.Equal({1, 2}, lista.Select(Function(x) x.Ordem))
        Assert.Equal(vera, lista(0).IDUtilizador)
        Assert.Equal(carlos, lista(0).IDUtilizadorCoordenador)
        ' A structure saved with no user chosen stores 0.
        Assert.Equal(0, lista(1).IDUtilizador)

        ' Deleted once confirmed, also while the question of another row is still open.
        Celula(Of Button)(lv, 1, 1).PerformClick()
        Celula(Of Button)(lv, 0, 1).PerformClick()
        ' The first confirmation belongs to row 1, the science club, and is accepted; the later
        ' one, for row 0, is refused, so only the renamed department is left.
        Find(Of Button)(host.OpenForms.OfType(Of MyYesOrNoMessageBox).First(), "BtSim").PerformClick()
        Find(Of Button)(host.OpenForms.OfType(Of MyYesOrNoMessageBox).Last(), "BtNao").PerformClick()
        Espera(host)
        Assert.Equal({"Departamento de Línguas e Humanidades"}, EstruturaService.Get(Ano).Select(Function(x) x.Nome))
        Assert.Equal(1, lv.Items.Count)

        ' The log lists the two additions and the removal.
        Find(Of Button)(menu, "btLog").PerformClick()
        ' Registos with Nothing ticks every filter, so the count covers every entry the viewer can
        ' list.
        Assert.Equal(3, Registos(host, Nothing).Count)

        ' The assignments give their profiles at login.
        Login("vera", Senha)
        Assert.Contains(Perfil.Validador, UserSession.Get().Perfis)
        Assert.DoesNotContain(Perfil.Coordenador, UserSession.Get().Perfis)
        Login("carlos", Senha)
        Assert.Contains(Perfil.Coordenador, UserSession.Get().Perfis)
        Assert.DoesNotContain(Perfil.Validador, UserSession.Get().Perfis)
    End Sub

    <Fact>
    Public Sub StructureInUseIsKeptAndItsRenameReachesTheChosenProposals()
        FreshProgramWithUser("gestora", Senha, Perfil.Gestor)
        ' Saved through the service with Ordem 1, so the structure is row 0 of the menu.
        Dim teatro = EstruturaService.Save(New Estrutura With {.AnoLetivo = Ano, .Nome = "Clube de Teatro", .Ordem = 1})
        Dim natal = NovaAtividade("Peça de Natal", teatro), festival = NovaAtividade("Festival de Primavera", teatro)
        ' A proposal without a structure is left out of the rename.
        Dim sarau As New Atividade With {.AnoLetivo = Ano}
        sarau.Questionario(Designacao) = New List(Of Resposta) From {New Resposta With {.ID = "", .ValorText = "Sarau"}}
        AtividadeService.Save(sarau)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuEstruturas)(host)
        Dim lv = Find(Of ListView)(menu, "LV")

        ' The row's second button deletes, and the delete is refused because activities name the
        ' structure.
        Celula(Of Button)(lv, 0, 1).PerformClick()
        Assert.Contains("A estrutura encontra-se em uso numa atividade.", Messages(host))
        Assert.Single(EstruturaService.Get(Ano))

        ' Renamed, then the new name taken to one of its two proposals.
        Celula(Of TextBox)(lv, 0, 0).Text = "Clube de Teatro e Expressão"
        ' With the name changed, the row's first button opens the dialog that offers to carry the
        ' new name over to the proposals that use the old one.
        Celula(Of Button)(lv, 0, 0).PerformClick()
        Dim replicar = host.OpenForms.OfType(Of JReplicarAlteracao).Single()
        Dim dg = Find(Of DataGridView)(replicar, "DG")
        Assert.Equal(2, dg.Rows.Count)
        Dim linhaNatal = dg.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) CStr(r.Cells("dgtNome").Value) = "Peça de Natal")
        ' Until the change is replicated, the grid shows the name that is stored in the proposal.
        Assert.Equal("Clube de Teatro", linhaNatal.Cells("dgtEstrutura").Value)
        ' Only ticked rows are updated, which is why the other activity keeps the old name below.
        linhaNatal.Cells("ckb").Value = True
        Find(Of Button)(replicar, "btnGuardar").PerformClick()
        Assert.Contains("Atividades atualizadas com a nova designação da estrutura.", Messages(host))

        ' Reloaded from the service on each call, so the check sees the stored answer and not the
        ' objects created above.
        Dim estruturaDe = Function(a As Atividade) AtividadeService.GetAllData(Ano, False).
            Single(Function(x) x.Id = a.Id).Questionario(Proposta.Estrutura).Single().ValorText
        Assert.Equal("Clube de Teatro e Expressão", estruturaDe(natal))
        Assert.Equal("Clube de Teatro", estruturaDe(festival))

        ' The rename is in the structure's history.
        menu.Populate()
        Espera(host)
        Celula(Of Button)(lv, 0, 2).PerformClick()
        Dim historico = Find(Of DataGridView)(host.OpenForms.OfType(Of JHistorico).Single(), "DG")
        Assert.Equal(1, historico.Rows.Count)
        ' The count in the entry is 1, one for the single ticked row.
        Assert.StartsWith("Foi alterada a designação da estrutura em 1 atividades", CStr(historico.Rows(0).Cells(0).Value))
    End Sub

#End Region

#Region "Questionários"

    <Fact>
    Public Sub GestorEditsTheQuestionsOfAQuestionnaire()
        PreparaPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuQuestionarios)(host)
        ' Editor selects the questionnaire in the menu's combo box and returns the editor that is
        ' then shown.
        Dim ed = Editor(menu, host, HeteroAvaliacao.ID)
        Dim lv = Find(Of ListView)(ed, "LV")

        ' A question with two options.
        QuandoAberto(Of JInserirEditarPerguntaV2)(
            Sub(j)
                Find(Of TextBox)(j, "txtPergunta").Text = "Em que turno participou?"
                Find(Of ComboBox)(j, "cbxTipoDeReposta").SelectedValue = TipoDeResposta.VariasOpcoes
                For Each o In {"Manhã", "Tarde"}
                    Find(Of TextBox)(j, "txtAdicionaOpcao").Text = o
                    Find(Of Button)(j, "btnAdicionaOpcao").PerformClick()
                Next
                Find(Of Button)(j, "btnGravar").PerformClick()
            End Sub)
        ' The handler registered just above fills and saves the dialog that this click opens,
        ' adding each option with the add button before saving.
        Find(Of Button)(ed, "btnAdicionar").PerformClick()
        Espera(host)
        ' The first question is kept for its ID, which becomes the parent of the next question.
        Dim turno = Guardado(HeteroAvaliacao.ID).Perguntas.Single(Function(p) p.Texto = "Em que turno participou?")
        Assert.Equal({"Manhã", "Tarde"}, turno.OpcoesDeResposta.Select(Function(o) o.Valor))

        ' A question shown only when the first is answered "Tarde".
        QuandoAberto(Of JInserirEditarPerguntaV2)(
            Sub(j)
                Find(Of TextBox)(j, "txtPergunta").Text = "Porquê de tarde?"
                Find(Of CheckBox)(j, "ckbSubPergunta").Checked = True
                Dim dgp = Find(Of DataGridView)(j, "DGPergunta")
                ' Each row's Tag holds a question ID. Setting the box's value does not run the
                ' dialog's handler, so the click is raised as well before DGResposta is searched.
                Dim pai = dgp.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) CStr(r.Tag) = turno.ID).Index
                dgp.Rows(pai).Cells("ckb").Value = True
                Evento(dgp, "OnCellClick", "ckb", pai)
                Dim dgr = Find(Of DataGridView)(j, "DGResposta")
                Dim tarde = dgr.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) CStr(r.Cells("dgtResposta").Value) = "Tarde").Index
                dgr.Rows(tarde).Cells("ckbResposta").Value = True
                Evento(dgr, "OnCellClick", "ckbResposta", tarde)
                Find(Of Button)(j, "btnGravar").PerformClick()
            End Sub)
        Find(Of Button)(ed, "btnAdicionar").PerformClick()
        Espera(host)
        Dim porque = Guardado(HeteroAvaliacao.ID).Perguntas.Single(Function(p) p.Texto = "Porquê de tarde?")
        Assert.Equal(turno.ID, porque.IDLigacaoPergunta)
        ' The link stores the parent's answer by its text, not by an ID.
        Assert.Equal("Tarde", porque.LigacaoRepostaPergunta)
        ' Shown right under its parent.
        Assert.Equal(Linha(lv, "Em que turno participou?").Index + 1, Linha(lv, "Porquê de tarde?").Index)

        ' Edited.
        QuandoAberto(Of JInserirEditarPerguntaV2)(
            Sub(j)
                Find(Of TextBox)(j, "txtPergunta").Text = "Comentário final"
                Find(Of Button)(j, "btnGravar").PerformClick()
            End Sub)
        ' The row's first button edits; it is found by the text "Comentário", which the
        ' questionnaire already has.
        Celulas(Of Button)(lv, Linha(lv, "Comentário"))(0).PerformClick()
        Espera(host)
        Assert.Contains(Guardado(HeteroAvaliacao.ID).Perguntas, Function(p) p.Texto = "Comentário final")
        ' The log group key is built from the menu's id and the action's id, and the entry records
        ' both the old text and the new one.
        Assert.Contains(PAAServices.Log.LogService.GetByGroup({LogHelper.BuildKey(LogId.MenuQuestionariosLog, LogId.EditaPergunta)}.ToList()),
                        Function(l) l.value.StartsWith("Pergunta editada de 'Comentário' para 'Comentário final'"))

        ' Dragged to the top.
        Dim origem = CType(Linha(lv, "Comentário final"), ListViewItem), destino = CType(lv.Items(0), ListViewItem)
        ' Here the drop is saved at once: the stored order is checked with no save click, unlike
        ' the structures list.
        destino.OnDragDrop(New DragDropEventArgs(origem, destino))
        Espera(host)
        Assert.Equal("Comentário final", Guardado(HeteroAvaliacao.ID).GetPerguntasOrdenadas().First().Texto)
        Assert.Equal("Comentário final", CType(lv.Items(0).Tag, Pergunta).Texto)

        ' Deactivated.
        Celulas(Of CheckBox)(lv, Linha(lv, "Gostei da atividade"))(0).Checked = False
        ' Unticking the row's first checkbox is enough to store the question as inactive.
        Assert.False(Guardado(HeteroAvaliacao.ID).Perguntas.Single(Function(p) p.Texto = "Gostei da atividade").Ativo)

        ' Deleted with the question that depends on it.
        Celulas(Of Button)(lv, Linha(lv, "Em que turno participou?"))(1).PerformClick()
        ' The row's second button deletes; after Sim, the question that depends on it goes as
        ' well.
        ResponderSim(host)
        Espera(host)
        Dim textos = Guardado(HeteroAvaliacao.ID).Perguntas.Select(Function(p) p.Texto).ToList()
        Assert.DoesNotContain("Em que turno participou?", textos)
        Assert.DoesNotContain("Porquê de tarde?", textos)
        Assert.Contains("Comentário final", textos)

        ' The log, filtered on the questions created.
        Find(Of Button)(ed, "btLog").PerformClick()
        ' With only the creation filter ticked, just the two questions created in this test are
        ' listed.
        Assert.Equal(2, Registos(host, LogId.CriaPergunta).Count)
    End Sub

    <Fact>
    Public Sub GestorEditsTheCategoriesAndReusesProposalQuestionsInTheSelfEvaluation()
        PreparaPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuQuestionarios)(host)
        Dim ed = Editor(menu, host, Proposta.ID)
        Dim lv = Find(Of ListView)(ed, "LV")

        ' Categoria/Modalidade: an option added, one switched off.
        Celulas(Of Button)(lv, Linha(lv, "Categoria/Modalidade"))(0).PerformClick()
        ' The first button of the Categoria/Modalidade row opens this dialog of its own, not the
        ' general question editor.
        Dim cat = host.OpenForms.OfType(Of JEditarCategoriaModalidade).Single()
        Find(Of TextBox)(cat, "txtAdicionaOpcao").Text = "Oficina"
        Find(Of Button)(cat, "btnAdicionaOpcao").PerformClick()
        Dim dg = Find(Of DataGridView)(cat, "dgvOpcoes")
        ' The column names, dgtDescicao among them, are used exactly as the grid defines them.
        dg.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) CStr(r.Cells("dgtDescicao").Value) = "Concurso").Cells("dgtAtivo").Value = False
        Find(Of Button)(cat, "btnGravar").PerformClick()
        Espera(host)
        Dim opcoes = Guardado(Proposta.ID).Perguntas.Single(Function(p) p.ID = Proposta.CategoriaModalidade).OpcoesDeResposta
        ' A new option is added after the existing ones.
        Assert.Equal("Oficina", opcoes.Last().Valor)
        Assert.False(opcoes.Single(Function(o) o.Valor = "Concurso").Ativo)

        ' The self-evaluation takes a proposal question.
        ed = Editor(menu, host, AutoAvaliacao.ID)
        QuandoAberto(Of JAddPropostaQ)(
            Sub(j)
                Find(Of ListView)(j, "LV").Items.Cast(Of SWF.ListViewItem).Single(Function(i) i.Text = "Descrição resumida").Checked = True
                Find(Of Button)(j, "btnGravar").PerformClick()
            End Sub)
        ' Adding in the self-evaluation first asks the user to pick one of two ways; the second
        ' leads to the list of proposal questions, which the handler registered above answers.
        Find(Of Button)(ed, "btnAdicionar").PerformClick()
        Dim escolha = host.OpenForms.OfType(Of JEscolheUmaDeDuasOpcoes).Single()
        ' Label.OnClick is protected, so the user's click on the second option is raised through
        ' reflection.
        GetType(SWF.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(Find(Of Label)(escolha, "lblopcaodois"), {EventArgs.Empty})
        Espera(host)
        ' The copy points back to the proposal question through IDAssociacao but is stored under a
        ' new ID of its own.
        Dim copia = Guardado(AutoAvaliacao.ID).Perguntas.Single(Function(p) p.IDAssociacao = Proposta.DescricaoResumida)
        Assert.Equal("Descrição resumida", copia.Texto)
        Assert.NotEqual(Proposta.DescricaoResumida, copia.ID)
    End Sub

    <Fact>
    Public Sub AbbreviationsBecomeTheGridHeaders()
        PreparaPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuQuestionarios)(host)
        Dim ed = Editor(menu, host, Proposta.ID)
        Find(Of Button)(ed, "btConfigurar").PerformClick()
        Dim conf = host.OpenForms.OfType(Of JConfigurarAbreviaturas).Single()
        Dim dg = Find(Of DataGridView)(conf, "DG")
        Dim publico = dg.Rows.Cast(Of SWF.DataGridViewRow).Single(Function(r) CStr(r.Cells("dgtPergunta").Value) = "Público-alvo")
        ' The current cell is set before each value, as a user would enter the cell before editing
        ' it.
        dg.CurrentCell = publico.Cells("dgtAbreviatura")
        publico.Cells("dgtAbreviatura").Value = "Público"
        dg.CurrentCell = publico.Cells("dgtTooltip")
        publico.Cells("dgtTooltip").Value = "A quem se destina"
        Find(Of Button)(conf, "btnGravar").PerformClick()

        ' The abbreviation is read from the service's table keyed by question ID, while the
        ' tooltip is stored on the question itself.
        Assert.Equal("Público", AbreviaturasQuestionarioServices.HashAbreviaturas()(Proposta.PublicoAlvo).Designacao)
        Assert.Equal("A quem se destina", Guardado(Proposta.ID).Perguntas.Single(Function(p) p.ID = Proposta.PublicoAlvo).ToolTip)
        ' AbreMenu logs in again and replaces host, and the proposals grid is then built with the
        ' new headers.
        Dim propostas = AbreMenu(Of MenuPropostas)(host)
        ' Proposal grid columns are named by question ID, so the header is reached through the
        ' question's ID.
        Assert.Equal("Público", Find(Of DataGridView)(propostas, "DG").Columns(Proposta.PublicoAlvo).HeaderText)
    End Sub

    <Fact>
    Public Sub FormsArePreviewedAndPrintedBlank()
        PreparaPlano(Ano)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuQuestionarios)(host)
        Dim ed = Editor(menu, host, Proposta.ID)
        Find(Of Button)(ed, "btPreVisualizar").PerformClick()
        Assert.Single(host.OpenForms.OfType(Of JPreencherQuestionario))

        ' Each of the three questionnaires prints a blank form to a PDF with a file name of its
        ' own.
        For Each q In {Proposta.ID, AutoAvaliacao.ID, HeteroAvaliacao.ID}
            ed = Editor(menu, host, q)
            Find(Of Button)(ed, "btImpresso").PerformClick()
            Dim ficheiro = Descarregado(host)
            Assert.Equal(If(q = Proposta.ID, "proposta.pdf", If(q = AutoAvaliacao.ID, "avaliacao.pdf", "avaliacao_participantes.pdf")), IO.Path.GetFileName(ficheiro))
            ' Every PDF file begins with the four ASCII bytes "%PDF", so this checks the download
            ' is a PDF without parsing it.
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(ficheiro), 0, 4))
        Next
    End Sub

    <Fact>
    Public Sub LastYearsQuestionnairesAreRecoveredUntilTheYearHasActivities()
        PreparaPlano(Ano - 1, Ano)
        Dim anterior = Guardado(HeteroAvaliacao.ID, Ano - 1)
        ' A question that exists only in the previous year, whose presence afterwards proves the
        ' questionnaire was recovered.
        anterior.Perguntas.Add(New Pergunta With {.ID = Guid.NewGuid.ToString, .Texto = "Recomendaria a atividade?", .Ordem = 9, .PodeSerApagado = True})
        QuestionarioService.Update(anterior, Ano - 1)
        Dim clube = EstruturaService.Save(New Estrutura With {.AnoLetivo = Ano, .Nome = "Clube de Robótica"})
        ' The year already has an activity, but a multi-year one, and the recovery below still
        ' goes ahead.
        NovaAtividade("Robótica todo o ano", clube, plurianual:=True)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuQuestionarios)(host)

        Find(Of Button)(menu, "btRecuperar").PerformClick()
        ResponderSim(host)
        Espera(host)
        Assert.Contains(Guardado(HeteroAvaliacao.ID).Perguntas, Function(p) p.Texto = "Recomendaria a atividade?")
        Assert.Single(PAAServices.Log.LogService.GetByGroup({LogHelper.BuildKey(LogId.MenuQuestionariosLog, LogId.QuestionarioRecuperado)}.ToList()))

        ' Refused once the year has an activity of its own.
        anterior.Perguntas.Add(New Pergunta With {.ID = Guid.NewGuid.ToString, .Texto = "Voltaria a participar?", .Ordem = 10, .PodeSerApagado = True})
        QuestionarioService.Update(anterior, Ano - 1)
        NovaAtividade("Feira da ciência", clube)
        ' The count of confirmations before the click shows that a refused recovery asks nothing.
        Dim sims = host.OpenForms.OfType(Of MyYesOrNoMessageBox).Count()
        Find(Of Button)(menu, "btRecuperar").PerformClick()
        Assert.Contains("A recuperação não poderá ser executada devido a já existirem atividades neste plano.", Messages(host))
        Assert.Equal(sims, host.OpenForms.OfType(Of MyYesOrNoMessageBox).Count())
        Assert.DoesNotContain(Guardado(HeteroAvaliacao.ID).Perguntas, Function(p) p.Texto = "Voltaria a participar?")
    End Sub

    <Fact>
    Public Sub BeforeTwentyNineteenTheFirstEditorAddsQuestions()
        ' A year before the one the test name gives, and a plan is created for it, so the editor
        ' opens the older question dialog.
        PreparaPlano(2018)
        Dim host As DesktopHost = Nothing
        Dim menu = AbreMenu(Of MenuQuestionarios)(host, 2018)
        Dim ed = Editor(menu, host, HeteroAvaliacao.ID)
        ' The earlier JInserirEditarPergunta, not V2, must be the dialog the editor opens; a V2
        ' dialog would never be answered by this handler.
        QuandoAberto(Of JInserirEditarPergunta)(
            Sub(j)
                Find(Of TextBox)(j, "txtPergunta").Text = "Qual o momento preferido?"
                Find(Of ComboBox)(j, "cbxTipoDeReposta").SelectedValue = TipoDeResposta.Escolha_unica
                For Each o In {"Início", "Fim"}
                    Find(Of TextBox)(j, "txtAdicionaOpcao").Text = o
                    Find(Of Button)(j, "btnAdicionaOpcao").PerformClick()
                Next
                Find(Of Button)(j, "btnGravar").PerformClick()
            End Sub)
        Find(Of Button)(ed, "btnAdicionar").PerformClick()
        Espera(host)
        Dim p = Guardado(HeteroAvaliacao.ID, 2018).Perguntas.Single(Function(x) x.Texto = "Qual o momento preferido?")
        Assert.Equal(TipoDeResposta.Escolha_unica, p.TipoDeResposta)
        Assert.Equal({"Início", "Fim"}, p.OpcoesDeResposta.Select(Function(o) o.Valor))
    End Sub

#End Region

End Class
