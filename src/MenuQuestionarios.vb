' A user control for choosing one questionnaire of the session's school year and showing it in an
' editor. Populate loads the questionnaires, lists them in the combo by Ordem, selects the first
' and calls MostraPerguntas. Each later change of selection also calls MostraPerguntas.
' MostraPerguntas reloads the list, fills generated answer options for known questions, and places
' a new CriarEditarQuestionario in pnlWrap. The recover button swaps in the previous year's
' questionnaires, writes a log entry and calls Populate again.
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports Gizmox.WebGUI.Forms
Imports PAAServices
Imports PAAServices.Questionarios

Public Class MenuQuestionarios
    Inherits UserControlBase
    Implements ImMenu

    Const LogIdMenu As LogId = LogId.MenuQuestionariosLog

    ''' <summary>
    ''' Questionnaires of the session's school year, replaced by each Populate and MostraPerguntas
    ''' call.
    ''' </summary>
    Private lquestionarios As New List(Of Questionario)

    Public Sub Populate() Implements ImMenu.Populate
        ' With no school year selected, the whole control is disabled and nothing is loaded; a
        ' later call with a year enables it again.
        If UserSession.[Get]().AnoLetivo = Nothing Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
            Return
        End If
        Me.Enabled = True
        lquestionarios = PAAServices.Questionarios.QuestionarioService.[Get](UserSession.[Get]().AnoLetivo)

        FillCbx()
        ' Selects the questionnaire with the lowest Ordem, which FillCbx also places first.
        cbxQuestionario.SelectedValue = lquestionarios.OrderBy(Function(x) x.Ordem).First.ID
        MostraPerguntas()
    End Sub

    Public Sub FillCbx()
        Dim Questionarios = New DataTable

        ' Gives the table the Key and Value columns that the combo binds below, holding ID and
        ' Nome.
        Questionarios.SetStructure(Of String, String)()
        For Each q In lquestionarios.OrderBy(Function(x) x.Ordem)
            Questionarios.Rows.Add(q.ID, q.Nome)
        Next
        ' The handler is detached while the data source is replaced, so rebinding does not trigger
        ' MostraPerguntas; it is attached again afterwards.
        RemoveHandler cbxQuestionario.SelectedValueChanged, AddressOf cbxQuestionario_SelectedValueChanged
        cbxQuestionario.SetDataSource(Questionarios, "Key", "Value")
        AddHandler cbxQuestionario.SelectedValueChanged, AddressOf cbxQuestionario_SelectedValueChanged
    End Sub

    Public Sub MostraPerguntas()
        ' Removes the previous editor, so the panel holds only one at a time.
        CType(pnlWrap, Control).Controls.Clear()

        ' The list is fetched again before each display, so the selected ID is matched against
        ' current service data.
        lquestionarios = PAAServices.Questionarios.QuestionarioService.[Get](UserSession.[Get]().AnoLetivo)
        Dim quest As PAAServices.Questionarios.Questionario = lquestionarios.FirstOrDefault(Function(x) x.ID = cbxQuestionario.SelectedValue)


        SetDefaultOps(quest)

        Dim ctl = New CriarEditarQuestionario() With {
            .Dock = DockStyle.Fill
        }
        CType(pnlWrap, Control).Controls.Add(ctl)

        ctl.PopulateForm(quest, UserSession.[Get]().AnoLetivo)

    End Sub

    Private Sub cbxQuestionario_SelectedValueChanged(sender As Object, e As System.EventArgs)
        MostraPerguntas()
    End Sub


    ''' <summary>
    ''' For the Proposta and AutoAvaliacao questionnaires, replaces OpcoesDeResposta of each active
    ''' question whose ID matches a known question with a list built from current data. Inactive
    ''' questions and all other questionnaires keep their stored options.
    ''' </summary>
    Private Sub SetDefaultOps(q As Questionario)

        If q.ID = Proposta.ID Then

            Dim Estrutura = PAAServices.Estruturas.EstruturaService.Get(UserSession.Get().AnoLetivo)

            ' The five audience values offered as target-audience options; each option takes CStr
            ' of the value as ID and its description as text.
            Dim Publico = {PAAServices.Atividades.Publico.Alunos, PAAServices.Atividades.Publico.Pessoal, PAAServices.Atividades.Publico.Pais, PAAServices.Atividades.Publico.PessoalAlunos, PAAServices.Atividades.Publico.PaisAlunosPessoal}

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Estrutura).ToList.ForEach(Sub(x) x.OpcoesDeResposta = Estrutura.Select(Function(z) New OpcaoResposta() With {.ID = CStr(z.Id), .Valor = z.Nome}).ToList())

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.PublicoAlvo).ToList.ForEach(Sub(x) x.OpcoesDeResposta = Publico.Select(Function(z) New OpcaoResposta() With {.ID = CStr(z), .Valor = z.GetDescription()}).ToList())

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Dinamizadores).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetDinamizadores())

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Calendarizacao).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.Periodos(UserSession.[Get]().AnoLetivo))

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Mes).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.Meses())

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.Dia).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.Dias())

            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.AnosDeEscolaridade).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAnosComoResposta())

            ' Options come from the objectives of the year's annual plan, using Sigla as ID and
            ' Descricao as text.
            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = Proposta.ObjetivosProjEdu).ToList().ForEach(Sub(x) x.OpcoesDeResposta = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(UserSession.Get().AnoLetivo).Objetivos.Select(Function(z) New OpcaoResposta() With {.ID = z.Sigla, .Valor = z.Descricao}).ToList)


        ElseIf q.ID = AutoAvaliacao.ID Then
            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.CalendarizacaoDaAtividade).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.Periodos(UserSession.[Get]().AnoLetivo))
            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.ObjetivosDoProjetoEducativo).ToList().ForEach(Sub(x) x.OpcoesDeResposta = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(UserSession.Get().AnoLetivo).Objetivos.Select(Function(z) New OpcaoResposta() With {.ID = z.Sigla, .Valor = z.Descricao}).ToList)
            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.AnosDeEscolaridade).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAnosComoResposta())
            q.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Turmas).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetTurmasComoResposta.ToList())
        End If


    End Sub

    Private Sub btRecuperar_Click(sender As Object, e As EventArgs) Handles btRecuperar.Click
        ' Recovery is refused once the year already has activities that are not multi-year.
        If PAAServices.Atividades.AtividadeService.HasAtividadesNaoPlurianuais(UserSession.[Get]().AnoLetivo) Then
            MyMsg.W("A recuperação não poderá ser executada devido a já existirem atividades neste plano.")
            Return
        End If

        ' Recupera runs only if the user confirms the replacement in the yes/no dialog.
        MyMsg.YN("Ao recuperar os questionarios do plano anterior, irá substituir os correntes." & vbCr & vbLf & "Deseja prosseguir com a operação?", Sub() Recupera())
    End Sub

    Private Sub Recupera()

        PAAServices.Questionarios.QuestionarioService.RecoverLastYearQuestionary(UserSession.[Get]().AnoLetivo)

        'LOG
        PAAServices.Log.LogService.Save(New PAAServices.Log.Log(LogHelper.BuildKey(LogId.MenuQuestionariosLog, LogId.QuestionarioRecuperado), Now, UserSession.Get.Nome, "Questionários recuperados do ano anterior (" & UserSession.Get.AnoLetivo & "/" & UserSession.Get.AnoLetivo + 1 & ") a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))

        ' Reloads the combo and editor so they show the recovered questionnaires.
        Populate()
    End Sub


End Class
