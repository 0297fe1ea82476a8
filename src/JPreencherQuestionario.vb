' Builds a Gizmox WebGUI window that shows the active questions of a question set as input
' controls for one activity, prefilled from the answers already stored on that activity.
' PopulateForm must run first: it keeps the activity and flags in fields, fills the option lists
' of known question IDs, creates one control per question through GetControl and registers
' conditional sub-questions. Event handlers on those controls link dates with months, years with
' classes, and teams with dinamizadores. The buttons gather answers through GetPerguntas, validate
' them through GetErrosPerguntasExtra, apply them to the activity, save it together with its image
' and proponent, raise Gravou and close the window.
Imports System.IO
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports PAAServices
Imports PAAServices.Questionarios
Imports PAAServices.Utilizadores
Imports CalneVex.Utils

Public Class JPreencherQuestionario
    Inherits FormBase

    ''' <summary>
    ''' Raised after a successful save with the activity returned by AtividadeService.Save, so
    ''' listeners get the persisted instance and its Id.
    ''' </summary>
    Public Event Gravou(atividade As Atividades.Atividade)


    ''' <summary>
    ''' Set by PopulateForm before any control is built. GetControl, CriaLabelWarning, the save
    ''' handlers and PreencheComboProponentes all read it, so none of them can run before
    ''' PopulateForm.
    ''' </summary>
    Private atividade As Atividades.Atividade
    ''' <summary>
    ''' Image attached to the activity. Loaded in PopulateForm, replaced by a file picked in
    ''' OpenFileDialog1_FileOk, and written only when the activity is saved.
    ''' </summary>
    Private objImg As PAAServices.Data.Models.ImageActivity

    ''' <summary>
    ''' When True the button panel is hidden and Proposta.Turmas options are not loaded.
    ''' PopulateForm overwrites the default with its own argument.
    ''' </summary>
    Private previewMode As Boolean = True
    ''' <summary>
    ''' When True each control's Enabled follows the question's PodeSerEditadaPosAprovacao, and
    ''' submitting leaves the activity state unchanged.
    ''' </summary>
    Private posAprovacao As Boolean

    ''' <summary>
    ''' Records a question whose control is shown only while another question has a given answer. Id
    ''' is the controlling question's ID, IdPergunta is this question's own ID, Resposta is the
    ''' answer that reveals it, and ctrl is the control that gets shown or hidden.
    ''' </summary>
    Friend Class SubPergunta
        Public Property ctrl As Control
        Public Property Id As String
        Public Property IdPergunta As String
        Public Property Resposta As String
    End Class

    ''' <summary>
    ''' Filled once by the control-building loop in PopulateForm and searched by ActOnResponseChange
    ''' and HideSubQuestions on every answer change.
    ''' </summary>
    Private mySubPerguntas As New List(Of SubPergunta)

    ''' <summary>
    ''' Entry point for the window, called once before it is shown. It fills option lists, builds
    ''' every control, and decides which buttons and panels appear. readOnlyForm hides the button
    ''' panel even when previewMode is False.
    ''' </summary>
    Public Sub PopulateForm(q As Questionario, atividade As Atividades.Atividade, previewMode As Boolean, posAprovacao As Boolean,
                            Optional readOnlyForm As Boolean = False)

        Dim myActivity As Atividades.Atividade = atividade

        Text = q.Nome

        ' Only the presence of evaluations matters here. Any evaluation at all makes the
        ' notification panel visible.
        Dim avaliacoesDinamizadores = Atividades.AvaliacaoDinamizadorService.GetAvaliacoesDaAtividade(myActivity.Id)

        PANotificacao.Visible = False

        If avaliacoesDinamizadores.Any Then
            lblAviso.Text = ""

            PANotificacao.Visible = True
        End If

        ' GetControl looks up saved answers with Questionario.Try, so the dictionary must exist
        ' even for an activity that has no answers yet.
        If myActivity.Questionario Is Nothing Then
            myActivity.Questionario = New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
        End If

        ' These fields must be set before CriaLabelWarning and GetControl run, because both read
        ' them.
        Me.atividade = myActivity
        Me.previewMode = previewMode
        Me.posAprovacao = posAprovacao

        CriaLabelWarning()

        pnlWrap.Padding = New Padding(0, 10, 0, 0)

        ' Computed once and shared by both branches of the Select Case. The structure is taken for
        ' the session's school year, not for the activity's own plan.
        Dim PlanoEstrutura = Estruturas.EstruturaService.Get(UserSession.Get.AnoLetivo)
        Dim opcoesPublico = New Atividades.Publico() {Atividades.Publico.Alunos,
                                                      Atividades.Publico.Dinamizadores,
                                                      Atividades.Publico.Encarregados, Atividades.Publico.Pessoal, Atividades.Publico.Outros}

        ' Only two question sets get option lists. Proposta questions are matched on their own ID.
        ' AutoAvaliacao questions are matched mainly on IDAssociacao, so a self-evaluation
        ' question linked to a proposal question gets the same lists. Any other q.ID falls through
        ' with options left as stored and no button-set call.
        Select Case q.ID
            Case Proposta.ID
                q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Estrutura).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta =
                                   (From z In PlanoEstrutura Select New OpcaoResposta With {.ID = z.Id, .Valor = z.Nome}).ToList)

                q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.ID = Proposta.PublicoAlvo).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta = (From z In opcoesPublico Select New OpcaoResposta With {.ID = z, .Valor = z.GetDescription}).ToList)

                q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Dinamizadores).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetDinamizadores())

                q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.ID = Proposta.CategoriaModalidade).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetModalidades(x.OpcoesDeResposta))

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Calendarizacao).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Periodos(UserSession.Get.AnoLetivo))

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Mes).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Meses())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.AnosDeEscolaridade).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetAnosComoResposta())

                ' Class options depend on the activity's chosen years. In preview mode they are
                ' skipped, and the loop below then gives the question an empty list.
                If Not previewMode Then
                    q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Turmas).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetTurmasComoResposta(myActivity.Anos().Select(Function(a) a.ID).ToList))
                End If

                ' The goals come from the session's current plan here. The AutoAvaliacao branch
                ' instead uses the activity's own IDPlanoAnual for ObjetivosDoProjetoEducativo.
                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.ObjetivosProjEdu).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = (From o In PlanosAnuais.PlanoAnualService.Get(UserSession.Get.CurrentPlano.Id).Objetivos Order By o.Ordem
                                                                 Select New OpcaoResposta With {.ID = o.Sigla, .Valor = o.Descricao}).ToList)


                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Alunos).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAlunos())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Escolas).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetEscolas())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Equipas).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetEquipas())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = Proposta.PublicoAlvoUtilizadores).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetDinamizadores())

                ' Proposals hide the evaluation buttons. The AutoAvaliacao branch calls
                ' SetToAprovacao to hide the submit buttons instead.
                SetToSubmit()
            Case AutoAvaliacao.ID


                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Estrutura).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta =
                                    (From z In PlanoEstrutura Select New OpcaoResposta With {.ID = z.Id, .Valor = z.Nome}).ToList)

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.PublicoAlvo).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = (From z In opcoesPublico Select New OpcaoResposta With {.ID = z, .Valor = z.GetDescription}).ToList)


                q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Dinamizadores).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetDinamizadores())


                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.CategoriaModalidade).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetModalidades(x.OpcoesDeResposta))


                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Calendarizacao).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.Periodos(UserSession.Get.AnoLetivo))

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Mes).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.Meses)


                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.AnosDeEscolaridade).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetAnosComoResposta())


                If Not previewMode Then
                    q.Perguntas.
                    Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Turmas).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta =
                                   GetTurmasComoResposta(myActivity.Anos().Select(Function(a) a.ID).ToList))
                End If

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.ObjetivosProjEdu).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = (From o In PlanosAnuais.PlanoAnualService.Get(UserSession.Get.CurrentPlano.Id).Objetivos Order By o.Ordem
                                                                 Select New OpcaoResposta With {.ID = o.Sigla, .Valor = o.Descricao}).ToList)

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Alunos).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAlunos())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Escolas).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetEscolas())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.IDAssociacao = Proposta.Equipas).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetEquipas())

                ' Questions matched on their own AutoAvaliacao IDs are filled even when
                ' IDAssociacao-based filling above already touched them. Whichever assignment runs
                ' last is the one that stays.
                q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.CalendarizacaoDaAtividade).
                    ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.Periodos(UserSession.Get.AnoLetivo))

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.ObjetivosDoProjetoEducativo).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = (From o In PlanosAnuais.PlanoAnualService.Get(myActivity.IDPlanoAnual).Objetivos Order By o.Ordem
                                                                 Select New OpcaoResposta With {.ID = o.Sigla, .Valor = o.Descricao}).ToList)

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.AnosDeEscolaridade).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetAnosComoResposta())

                ' Unlike the linked Turmas question above, this one is filled in preview mode too,
                ' and GetTurmasComoResposta is called with no year filter.
                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Turmas).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetTurmasComoResposta().ToList)

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Alunos).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAlunos())

                q.Perguntas.
                     Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Dinamizadores).
                     ToList.ForEach(Sub(x) x.OpcoesDeResposta = GetDinamizadores())

                SetToAprovacao()
        End Select

        ' Only users holding the Gestor or Aprovador profile can see and change who proposed the
        ' activity. MudaProponente checks this panel's visibility, so hiding it disables proponent
        ' changes on save.
        If (From f In UserSession.Get.Perfis Where f.ID.IsIn({Perfil.Gestor.ID, Perfil.Aprovador.ID})).Any Then
            pnlPorpostoPor.Visible = True
            PreencheComboProponentes()
        Else
            pnlPorpostoPor.Visible = False
        End If


        ' Controls are added in the order given by GetPerguntasOrdenadas. Inactive questions get
        ' no control, so their stored answers are never collected or re-applied by this form.
        For Each p In q.GetPerguntasOrdenadas.Where(Function(x) x.Ativo)
            ' Guarantees the control's PopulateForm never receives a null option list, for example
            ' for Turmas in preview mode.
            If p.OpcoesDeResposta Is Nothing Then p.OpcoesDeResposta = New List(Of OpcaoResposta)
            Dim cc = GetControl(p)
            pnlWrap.Controls.Add(cc)
            cc.Margin = New Padding(0, 5, 0, 0)

            ' A question becomes a sub-question only when both link fields are set. It starts
            ' hidden and is shown later by ActOnResponseChange when the linked question gets the
            ' matching answer.
            If Not String.IsNullOrEmpty(p.IDLigacaoPergunta) AndAlso Not String.IsNullOrEmpty(p.LigacaoRepostaPergunta) Then
                mySubPerguntas.Add(New SubPergunta() With {.Id = p.IDLigacaoPergunta,
                                                           .IdPergunta = p.ID, .Resposta = p.LigacaoRepostaPergunta, .ctrl = cc})
                cc.Visible = False
            End If
        Next

        pnlBotoes.Visible = Not previewMode

        'para aproveitar funcionalidades nas submissões, não trata as POST
        If readOnlyForm Then
            ' Used to reuse this form for viewing submissions, so no save or submit path can be
            ' reached from it.
            pnlBotoes.Visible = False
        End If

        ' Load Image
        objImg = Atividades.ActivityImageService.GetImage(myActivity.Id)
        ' The view button appears only when an image is already stored for the activity.
        btViewImg.Visible = objImg IsNot Nothing
    End Sub


    'envia mensagem no caso da atividade ter sido avaliada por dinamizador
    Private Sub CriaLabelWarning()
        ' The label is added to pnlWrap before any question control. Because it does not implement
        ' EuSouUmaPergunta, the loops that read answers skip it.
        If atividade.NumeroRespostasDinamizadores <> 0 Then
            Dim label1 As New Gizmox.WebGUI.Forms.Label

            label1.Height = 25
            label1.ForeColor = System.Drawing.Color.DarkRed
            label1.Width = pnlWrap.Width
            label1.Font = New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold)
            label1.Text = "       Esta atividade já foi avaliada por " & atividade.NumeroRespostasDinamizadores & " dinamizador(es). Clicar no ícone da impressora e, de seguida, na última opção, para aceder à respetiva avaliação."
            pnlWrap.Controls.Add(label1)
        End If
    End Sub

    ''' <summary>
    ''' Hides the save and submit buttons, leaving the evaluate and second save buttons.
    ''' </summary>
    Public Sub SetToAprovacao()
        btnGuardar.Visible = False
        BtnSubmeter.Visible = False
    End Sub
    ''' <summary>
    ''' Hides the evaluate and second save buttons, leaving save and submit.
    ''' </summary>
    Public Sub SetToSubmit()
        BtnAvaliar.Visible = False
        btnGuardarDois.Visible = False
    End Sub

    ''' <summary>
    ''' Picks a control type for one question and fills it with its saved answers. The answer key is
    ''' IDAssociacao when set, otherwise ID. Example: a self-evaluation question with IDAssociacao
    ''' equal to Proposta.Turmas opens with the classes saved for the proposal question. The special
    ''' IDs are checked first and the answer type only after. Any type other than Escrever, ComboBox
    ''' or Inteiro gets a ListCheckBoxs. In every branch the Aprovador check runs after the
    ''' posAprovacao check, so approvers can always edit.
    ''' </summary>
    Private Function GetControl(p As Pergunta) As Control

        Dim idPerguntaParaQRespostas = If(p.IDAssociacao = "", p.ID, p.IDAssociacao)

        Dim idTipoUtilizador = UserSession.Get.CurrentProfile.ID

        ' Dates and months are linked both ways. Choosing in this DataList calls ClearMonths with
        ' the chosen values, and the month control's EscolheuOpcao calls ClearDatas.
        If idPerguntaParaQRespostas.IsIn(Proposta.Datas) Then
            Dim checks As New DataList
            checks.Width = pnlWrap.Width - 18
            checks.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            AddHandler checks.EscolheuOpcao, AddressOf ClearMonths

            If posAprovacao Then
                checks.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                checks.Enabled = True
            End If
            Return checks
        End If

        ' Selecting teams calls RecebeEquipaSelecionada, which pushes those teams' members into
        ' the Dinamizadores list.
        If idPerguntaParaQRespostas.IsIn(Proposta.Equipas) Then
            Dim checks As New ListCheckBoxsWithSearch
            checks.Width = pnlWrap.Width - 18
            checks.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            If posAprovacao Then
                checks.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                checks.Enabled = True
            End If
            'metodo para dar preenchimneto automático dos dinamizadores - NÃO APAGAR
            AddHandler checks.SelecionouCoisa, AddressOf RecebeEquipaSelecionada
            Return checks
        End If

        If idPerguntaParaQRespostas.IsIn(Proposta.Dinamizadores, Proposta.Alunos, AutoAvaliacao.Alunos, AutoAvaliacao.Dinamizadores, Proposta.PublicoAlvoUtilizadores) Then
            Dim checks As New ListCheckBoxsWithSearch
            checks.Width = pnlWrap.Width - 18
            checks.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            If posAprovacao Then
                checks.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                checks.Enabled = True
            End If
            Return checks
        End If

        If idPerguntaParaQRespostas.IsIn(Proposta.Mes) Then
            Dim checks As New FlowCheckBox
            checks.Width = pnlWrap.Width - 18
            checks.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            AddHandler checks.EscolheuOpcao, AddressOf ClearDatas
            If posAprovacao Then
                checks.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                checks.Enabled = True
            End If
            Return checks
        End If

        ' Year selections call FiltraTurmas, which repopulates the classes control with the chosen
        ' year IDs.
        If idPerguntaParaQRespostas.IsIn(Proposta.AnosDeEscolaridade, AutoAvaliacao.AnosDeEscolaridade) Then
            Dim checks As New FlowCheckBox
            checks.Width = pnlWrap.Width - 18
            checks.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            AddHandler checks.SelecionouCoisa, AddressOf FiltraTurmas
            If posAprovacao Then
                checks.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                checks.Enabled = True
            End If
            Return checks
        End If
        If idPerguntaParaQRespostas.IsIn(Proposta.Turmas, AutoAvaliacao.Turmas) Then
            Dim checks As New Flow
            checks.Width = pnlWrap.Width - 18
            checks.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            If posAprovacao Then
                checks.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                checks.Enabled = True
            End If
            Return checks
        End If


        If p.TipoDeResposta = TipoDeResposta.Escrever Then
            Dim txt As New StringTextBox

            txt.Width = pnlWrap.Width - 18
            txt.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            If posAprovacao Then
                txt.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                txt.Enabled = True
            End If
            Return txt
        End If

        ' Only ComboBox and the fallback ListCheckBoxs receive ActOnResponseChange, so only
        ' questions of those types can reveal sub-questions. Each control binds to the overload
        ' that matches its delegate.
        If p.TipoDeResposta = TipoDeResposta.ComboBox Then
            Dim cbo As New Combo

            cbo.Width = pnlWrap.Width - 18
            cbo.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)), AddressOf ActOnResponseChange)
            If posAprovacao Then
                cbo.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                cbo.Enabled = True
            End If
            Return cbo
        End If

        If p.TipoDeResposta = TipoDeResposta.Inteiro Then
            Dim num As New IntTextBox

            num.Width = pnlWrap.Width - 18
            num.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)))
            If posAprovacao Then
                num.Enabled = p.PodeSerEditadaPosAprovacao
            End If
            If idTipoUtilizador = Perfil.Aprovador.ID Then
                num.Enabled = True
            End If
            Return num
        End If

        Dim checks3 As New ListCheckBoxs()
        checks3.Width = pnlWrap.Width - 18
        checks3.PopulateForm(p, atividade.Questionario.Try(idPerguntaParaQRespostas, New List(Of PerguntaComRespostas.Resposta)), AddressOf ActOnResponseChange)
        If posAprovacao Then
            checks3.Enabled = p.PodeSerEditadaPosAprovacao
        End If
        If idTipoUtilizador = Perfil.Aprovador.ID Then
            checks3.Enabled = True
        End If
        Return checks3
    End Function


    ''' <summary>
    ''' Single-answer version. It first hides every dependent of the question, then shows those
    ''' whose trigger answer equals the new one.
    ''' </summary>
    Private Sub ActOnResponseChange(idPergunta As String, resposta As String)

        HideSubQuestions(idPergunta)

        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta AndAlso x.Resposta = resposta).ForEach(Sub(x) x.ctrl.Visible = True)
    End Sub


    ''' <summary>
    ''' Multi-answer version. A dependent is shown when its trigger answer appears anywhere in the
    ''' selected list.
    ''' </summary>
    Private Sub ActOnResponseChange(idPergunta As String, respostas As List(Of String))
        HideSubQuestions(idPergunta)
        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta AndAlso respostas.Contains(x.Resposta)).ForEach(Sub(x) x.ctrl.Visible = True)
    End Sub

    ''' <summary>
    ''' Recursive, so hiding a question also hides its own dependents. Example: if C depends on B
    ''' and B depends on A, changing A hides both B and C, and then only B may be shown again. C
    ''' stays hidden until B's answer changes.
    ''' </summary>
    Private Sub HideSubQuestions(idPergunta As String)
        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta).ForEach(Sub(x)
                                                                          x.ctrl.Visible = False
                                                                          HideSubQuestions(x.IdPergunta)
                                                                      End Sub)
    End Sub

    ''' <summary>
    ''' Saves without validation and without changing the activity state. The image and proponent
    ''' are written after the activity save, so a new activity already has its Id.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        atividade.ApplyQuestionario(GetPerguntas(), UserSession.Get.Nome)
        atividade = Atividades.AtividadeService.Save(atividade)

        ' Save Image
        If objImg IsNot Nothing Then
            objImg.IdActivity = atividade.Id
            Atividades.ActivityImageService.Save(objImg)
        End If

        '--- Mudando proponente ---
        If pnlPorpostoPor.Visible Then
            MudaProponente()
        End If

        Close()
        Dispose()
        RaiseEvent Gravou(atividade)
    End Sub

    ''' <summary>
    ''' Attachment changes only edit atividade.Anexos in memory. They are persisted only when one of
    ''' the save buttons stores the activity.
    ''' </summary>
    Private Sub btnAnexos_Click(sender As Object, e As EventArgs) Handles btnAnexos.Click

        Dim win As New JUpload
        win.PopulateForm(Ficheiros.FicheiroService.Get(atividade.Anexos.Select(Function(x) x)), False)
        AddHandler win.EnviaFicheiros, AddressOf AssociaFicheiros
        AddHandler win.RemoveFicheiro, AddressOf RemoveFicheiro
        win.ShowDialog()
    End Sub

    Private Sub RemoveFicheiro(id As Integer)
        atividade.Anexos.Remove(id)
    End Sub

    ''' <summary>
    ''' Skips files already attached, so re-uploading the same file adds no duplicate.
    ''' </summary>
    Private Sub AssociaFicheiros(l As List(Of Ficheiros.Ficheiro))
        For Each f In l
            If Not atividade.Anexos.Contains(f.Id) Then
                atividade.Anexos.Add(f.Id)
            End If
        Next
    End Sub

    Private Sub BtnSubmeter_Click(sender As Object, e As EventArgs) Handles BtnSubmeter.Click

        '-- começa por confirmar o preenchimento dos campos obrigatórios --
        Dim msgList = GetErrosPerguntasExtra()
        ' Proposal submission is blocked while the current plan does not accept proposals. This
        ' check comes before field validation, so its message wins.
        If atividade.EstadoAtivade = Atividades.EstadoAtivade.Proposta And (UserSession.Get.CurrentPlano.AceitaPropostas = False) Then
            MyMsg.W("O período de aceitação de propostas está encerrado." & ControlChars.CrLf &
                    "Caso necessário entre em contacto com o gestor da aplicação.")
            Return
        ElseIf msgList.Count > 0 Then
            MyMsg.W("Os seguintes campos são de preenchimento obrigatório ou a resposta é inválida (por exemplo, por conter caracteres, formatações ou símbolos  não representáveis): " & ControlChars.CrLf &
                    String.Join(ControlChars.CrLf, msgList))
            Return
        End If

        '-- grava --
        atividade.ApplyQuestionario(GetPerguntas(), UserSession.Get.Nome)

        '-- se não for de pós aprovação muda o estado --
        If Not posAprovacao Then
            '--para poder ser editado antes de ser enviado para aprovação--
            atividade.Apply(New Atividades.ChangeStateCommand(UserSession.Get.Nome, Now, Atividades.EstadoAtivade.Aguarda))
        End If

        'completa
        atividade = Atividades.AtividadeService.Save(atividade)

        '-- save Imagem --
        If objImg IsNot Nothing Then
            ' Done after AtividadeService.Save so a new activity's generated Id is available for
            ' the image.
            objImg.IdActivity = atividade.Id
            Atividades.ActivityImageService.Save(objImg)
        End If

        '--- Mudando proponente ---
        If pnlPorpostoPor.Visible Then
            MudaProponente()
        End If

        '--- envia notificação ---
        EmailNotifications.NotificaSubmissao(atividade)

        ' Unlike btnGuardar_Click, the event is raised before Close and Dispose.
        RaiseEvent Gravou(atividade)
        Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Validates and then asks for confirmation. Yes runs AvaliarAtividade and marks the activity
    ''' Avaliada. No runs GuardarAvaliacao, which saves the answers without changing state.
    ''' </summary>
    Private Sub BtnAprovar_Click(sender As Object, e As EventArgs) Handles BtnAvaliar.Click

        '-- começa por confirmar o preenchimento dos campos obrigatórios --
        Dim msgList = GetErrosPerguntasExtra()
        If msgList.Count > 0 Then
            MyMsg.W("Os seguintes campos são de preenchimento obrigatório ou a resposta é inválida (por exemplo, por conter caracteres, formatações ou símbolos  não representáveis): " & ControlChars.CrLf &
                    String.Join(ControlChars.CrLf, msgList))
            Return
        End If

        MyMsg.YN(MyMsg.MyWarnings.ConfirmaAvaliacaoAtividade.GetDescription,
                 AddressOf AvaliarAtividade, AddressOf GuardarAvaliacao)
    End Sub


    ''' <summary>
    ''' Applies answers, moves the activity to Avaliada and saves. It does not call MudaProponente.
    ''' </summary>
    Private Sub AvaliarAtividade()
        DadosToAtividadeAprovacao()

        '----------muda o estado da atividade para Avaliada----------
        atividade.Apply(New Atividades.ChangeStateCommand(UserSession.Get.Nome, Now, Atividades.EstadoAtivade.Avaliada))

        '----------salva----------
        atividade = Atividades.AtividadeService.Save(atividade)

        RaiseEvent Gravou(atividade)
        Close()
        Dispose()
    End Sub
    Private Sub btnGuardarDois_Click(sender As Object, e As EventArgs) Handles btnGuardarDois.Click
        GuardarAvaliacao()
    End Sub

    ''' <summary>
    ''' Shared by the second save button and the No answer of the confirmation dialog.
    ''' </summary>
    Private Sub GuardarAvaliacao()
        '----------salva----------
        DadosToAtividadeAprovacao()
        atividade = Atividades.AtividadeService.Save(atividade)

        ' -- muda proponente --
        If pnlPorpostoPor.Visible Then
            MudaProponente()
        End If


        RaiseEvent Gravou(atividade)
        Close()
        Dispose()
    End Sub

    ''' <summary>
    ''' Builds the answer dictionary keyed by each control's question ID. Read-only, invalid and
    ''' null answers are left out, so those keys are not in the dictionary passed to
    ''' ApplyQuestionario. Visibility is not checked, so a hidden sub-question that still holds an
    ''' answer is included. If two controls report the same key, the later one in pnlWrap wins.
    ''' </summary>
    Private Function GetPerguntas() As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
        Dim dic As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))

        For Each ctrl As Control In pnlWrap.Controls
            Dim qq = TryCast(ctrl, EuSouUmaPergunta)
            If qq Is Nothing OrElse
                qq.SouSoDeLeitura() OrElse
                qq.RespostaInvalida OrElse
                qq.RespostaNula Then Continue For
            Dim p = qq.Reposta()
            dic(p.Pergunta) = p.Respostas
        Next

        Return dic
    End Function

    ''' <summary>
    ''' Returns the text of each invalid question. Disabled or hidden controls are never reported,
    ''' so a hidden sub-question cannot block submission.
    ''' </summary>
    Private Function GetErrosPerguntasExtra() As List(Of String)
        Dim lst As New List(Of String)
        For Each ctrl As Control In pnlWrap.Controls
            Dim qq = TryCast(ctrl, EuSouUmaPergunta)
            If qq IsNot Nothing AndAlso ctrl.Enabled AndAlso ctrl.Visible AndAlso qq.RespostaInvalida Then lst.Add(qq.Pergunta)
        Next

        Return lst
    End Function


    ''' <summary>
    ''' Turns the selected team answers into member user IDs across all chosen teams and asks the
    ''' Dinamizadores control to select them. Each answer ID must convert with CInt, or an exception
    ''' is thrown.
    ''' </summary>
    Private Sub RecebeEquipaSelecionada(l As List(Of PerguntaComRespostas.Resposta))
        'passa os ids dos utilizadores pertencentes à equipa
        Dim idsDinamizadores = (From e In Equipas.EquipasService.GetByIds((From f In l Select CInt(f.ID)).ToList)
                                Select e.lUtilizadores).SelectMany(Function(x) x).ToList


        ' Searches all controls for the Proposta.Dinamizadores question. If that control is not a
        ' ListCheckBoxs With Search, the method stops without looking further.
        For Each ctrl As Control In pnlWrap.Controls
            Dim qq = TryCast(ctrl, EuSouUmaPergunta)
            If qq IsNot Nothing Then
                If qq.Reposta.Pergunta = Proposta.Dinamizadores Then
                    Dim checks = TryCast(qq, ListCheckBoxsWithSearch)
                    If checks IsNot Nothing Then checks.TrySelectDinamizadores(idsDinamizadores)
                    If checks Is Nothing Then Exit Sub
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Converts the chosen year answers to integers with CInt and makes the classes control rebuild
    ''' its options for those years only.
    ''' </summary>
    Private Sub FiltraTurmas(l As List(Of PerguntaComRespostas.Resposta))
        Dim p As Flow
        Dim idsAnos = (From f In l Select CInt(f.ID)).ToList

        For Each ctrl As Control In pnlWrap.Controls
            Dim qq = TryCast(ctrl, EuSouUmaPergunta)
            If qq IsNot Nothing Then
                If qq.Reposta.Pergunta = Proposta.Turmas Then
                    p = TryCast(qq, Flow)
                    If p IsNot Nothing Then p.RePopulate(idsAnos)
                    If p Is Nothing Then Exit Sub
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shared by both evaluation paths, so evaluation answers are applied exactly as in the submit
    ''' path.
    ''' </summary>
    Private Sub DadosToAtividadeAprovacao()
        atividade.ApplyQuestionario(GetPerguntas(), UserSession.Get.Nome)
    End Sub

    ''' <summary>
    ''' Passes the chosen date values to the month control. The loop stops at the first month
    ''' question whose control is not a FlowCheckBox.
    ''' </summary>
    Private Sub ClearMonths(lDatas As List(Of String))
        Dim p As FlowCheckBox
        For Each ctrl As Control In pnlWrap.Controls
            Dim qq = TryCast(ctrl, EuSouUmaPergunta)
            If qq IsNot Nothing Then
                If qq.Reposta.Pergunta = Proposta.Mes Then
                    p = TryCast(qq, FlowCheckBox)
                    If p Is Nothing Then Exit Sub
                    p.SetReadOnlyAndSelectChoosenMonths(lDatas)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' The flag from the month control arrives inverted into SetReadOnlyAndClearAnswers on the
    ''' dates control.
    ''' </summary>
    Private Sub ClearDatas(temRegistos As Boolean)
        Dim dataList As DataList
        For Each ctrl As Control In pnlWrap.Controls
            Dim qq = TryCast(ctrl, EuSouUmaPergunta)
            If qq IsNot Nothing Then
                If qq.Reposta.Pergunta = Proposta.Datas Then
                    dataList = TryCast(qq, DataList)
                    If dataList Is Nothing Then Exit Sub
                    dataList.SetReadOnlyAndClearAnswers(Not temRegistos)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The warning is shown after ShowDialog returns. The file itself is handled in
    ''' OpenFileDialog1_FileOk.
    ''' </summary>
    Private Sub btImagem_Click(sender As Object, e As EventArgs) Handles btImagem.Click
        OpenFileDialog1.ShowDialog()
        MyMsg.W("AVISO" & vbCrLf & vbCrLf &
        "A imagem a carregar neste local não deve expor dados pessoais ou similares - por exemplo, fotografias de alunos -  para que possa ser divulgada publicamente (conferir orientações da Comissão Nacional de Proteção de Dados). " & ControlChars.NewLine &
        "Aconselha-se a utilização de uma imagem com resolução de 400x250 píxeis.")
    End Sub

    ''' <summary>
    ''' Only one image object exists. With several files each one overwrites the name and bytes, so
    ''' the last file is kept. Nothing is saved here, only when the activity is saved.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        For Each chave As Object In OpenFileDialog1.Files
            If objImg Is Nothing Then
                objImg = New PAAServices.Data.Models.ImageActivity()
                objImg.IdActivity = atividade.Id
            End If

            objImg.Name = Path.GetFileName(CType(OpenFileDialog1.Files.Item(chave), Gizmox.WebGUI.Common.Resources.HttpPostedFileHandle).PostedFileName)
            objImg.Image = File.ReadAllBytes(chave)
            btViewImg.Visible = True
        Next
    End Sub

    ''' <summary>
    ''' EscondeBotao from the viewer only hides the view button. objImg stays set, so the save
    ''' handlers still write it.
    ''' </summary>
    Private Sub btViewImg_Click(sender As Object, e As EventArgs) Handles btViewImg.Click
        Dim jviewimage As New JViewImage()

        jviewimage.Populate(objImg.Image, objImg.ID)
        AddHandler jviewimage.EscondeBotao, AddressOf EscondeImagem
        jviewimage.ShowDialog()
    End Sub

    Private Sub EscondeImagem()
        btViewImg.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the proponent combo with users that have an entry in PerfisUtilizadores, ordered by
    ''' display name. User ID 5 is listed first as Admin only when it is the current user, and it is
    ''' skipped in the loop.
    ''' </summary>
    Private Sub PreencheComboProponentes()

        Dim dt As New DataTable
        dt.SetStructure()

        Dim proponentes = Utilizadores.PerfisUtilizadores.Get()

        Dim idUtilizadorAtual = UserSession.Get.IDUtilizador

        If idUtilizadorAtual = 5 Then
            dt.Rows.Add(idUtilizadorAtual, "Admin")
        End If

        Dim lstUtilizadores = Utilizadores.UtilizadorService.
            Get().
            OrderBy(Function(u) u.NomeAMostrar)

        For Each user In lstUtilizadores
            If user.ID = 5 Then Continue For
            If proponentes.Any(Function(f) f.IDUtilizador = user.ID) Then dt.Rows.Add(user.ID, user.NomeAMostrar)
        Next

        ' Keeps the stored proponent selectable for an existing activity when that user is not
        ' among those returned by UtilizadorService.
        If Not atividade.IsNew AndAlso Not lstUtilizadores.Any(Function(x) x.ID = atividade.IDUtilizador) AndAlso Not String.IsNullOrEmpty(atividade.NomeUtilizador) Then
            dt.Rows.Add(atividade.IDUtilizador, atividade.NomeUtilizador)
        End If

        cmbUtilizador.SetDataSource(dt, "Key", "Value")
        cmbUtilizador.TrySetAutoDropDownWidth

        ' An existing activity preselects its owner. A new one preselects the current user and
        ' falls back to the first row when the current user is not in the list.
        If atividade.Id <> 0 Then
            cmbUtilizador.SelectedValue = atividade.IDUtilizador
        Else
            cmbUtilizador.SelectedValue = idUtilizadorAtual
            If IsNothing(cmbUtilizador.SelectedValue) Then
                cmbUtilizador.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only after the activity has been saved. It does nothing when the selection cannot be
    ''' parsed or equals the current owner. Otherwise it records the change as history with the
    ''' selected display text and then updates the owner through AtividadeService.
    ''' </summary>
    Private Sub MudaProponente()
        Dim i As Integer

        If pnlPorpostoPor.Visible AndAlso
                Not IsNothing(cmbUtilizador.SelectedValue) AndAlso
            Integer.TryParse(cmbUtilizador.SelectedValue, i) Then
            If i = atividade.IDUtilizador Then Return

            '-- fica com o histórico --
            atividade.Apply(New Atividades.ChangeProponenteCommand(UserSession.Get.Nome, Now, cmbUtilizador.GetItemText(cmbUtilizador.SelectedItem)))

            ' -- muda
            Atividades.AtividadeService.UpdateProponente(atividade, i, cmbUtilizador.GetItemText(cmbUtilizador.SelectedItem))
        End If

    End Sub

End Class
