Namespace Questionarios

    ''' <summary>The built-in questionnaires, used for a school year that has none stored.</summary>
    Friend Module QuestionariosPadrao

        ''' <summary>
        ''' The optional defaults match Pergunta's own initial values. A question built without
        ''' named arguments is therefore optional, active, not deletable, can be disabled, cannot be
        ''' edited after approval, and has no association.
        ''' </summary>
        Private Function P(id As String, texto As String, tipo As TipoDeResposta, ordem As Integer,
                           Optional obrigatoria As Boolean = False, Optional podeSerApagado As Boolean = False,
                           Optional podeSerDesativada As Boolean = True, Optional editavelPosAprovacao As Boolean = False,
                           Optional ativo As Boolean = True, Optional idAssociacao As String = "",
                           Optional opcoes As String() = Nothing) As Pergunta
            Return New Pergunta With {
                .ID = id, .Texto = texto, .TipoDeResposta = tipo, .Ordem = ordem, .RespostaObrigatoria = obrigatoria,
                .PodeSerApagado = podeSerApagado, .PodeSerDesativada = podeSerDesativada,
                .PodeSerEditadaPosAprovacao = editavelPosAprovacao, .Ativo = ativo, .IDAssociacao = idAssociacao,
                .OpcoesDeResposta = If(opcoes, {}).Select(Function(o) New OpcaoResposta With {.ID = o, .Valor = o, .Ativo = True, .PodeAlterar = True}).ToList()}
        End Function

        ''' <summary>
        ''' Returns a new array on each call: five options "1" to "5", whose ids equal their text.
        ''' </summary>
        Private Function Escala() As String()
            Return {"1", "2", "3", "4", "5"}
        End Function

        ''' <summary>
        ''' Designation, structure and calendarization are the only proposal questions here that are
        ''' both mandatory and cannot be disabled.
        ''' </summary>
        Friend Function PropostaPadrao() As Questionario
            ' "Dia" is built inactive but stays in the list with its Ordem. Among the Combo
            ' questions, only Categoria/Modalidade gets options here; Estrutura and Calendarização
            ' are built with empty option lists.
            Return New Questionario With {
                .ID = Questionarios.Proposta.ID, .Nome = Questionarios.Proposta.Nome, .Ordem = 1,
                .Perguntas = New List(Of Pergunta) From {
                    P(Questionarios.Proposta.Designacao, "Designação da atividade", TipoDeResposta.Texto, 1, obrigatoria:=True, podeSerDesativada:=False),
                    P(Questionarios.Proposta.Estrutura, "Estrutura/Área", TipoDeResposta.Combo, 2, obrigatoria:=True, podeSerDesativada:=False),
                    P(Questionarios.Proposta.DescricaoResumida, "Descrição resumida", TipoDeResposta.Texto, 3, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.ObjetivosProjEdu, "Objetivos do projeto educativo", TipoDeResposta.MultiplaEscolha, 4),
                    P(Questionarios.Proposta.PublicoAlvo, "Público-alvo", TipoDeResposta.MultiplaEscolha, 5, obrigatoria:=True),
                    P(Questionarios.Proposta.PublicoAlvoUtilizadores, "Participantes que avaliam a atividade", TipoDeResposta.MultiplaEscolha, 6, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.Equipas, "Equipas", TipoDeResposta.MultiplaEscolha, 7),
                    P(Questionarios.Proposta.Dinamizadores, "Dinamizadores", TipoDeResposta.MultiplaEscolha, 8, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.CategoriaModalidade, "Categoria/Modalidade", TipoDeResposta.Combo, 9, obrigatoria:=True,
                      opcoes:={"Visita de estudo", "Palestra/Conferência", "Concurso", "Exposição", "Comemoração", "Projeto", "Desporto escolar", "Outra"}),
                    P(Questionarios.Proposta.Calendarizacao, "Calendarização", TipoDeResposta.Combo, 10, obrigatoria:=True, podeSerDesativada:=False),
                    P(Questionarios.Proposta.Mes, "Mês", TipoDeResposta.MultiplaEscolha, 11, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.Dia, "Dia", TipoDeResposta.MultiplaEscolha, 12, ativo:=False),
                    P(Questionarios.Proposta.Datas, "Datas", TipoDeResposta.Data, 13, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.AnosDeEscolaridade, "Anos de escolaridade", TipoDeResposta.MultiplaEscolha, 14),
                    P(Questionarios.Proposta.Turmas, "Turmas", TipoDeResposta.MultiplaEscolha, 15, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.Alunos, "Alunos", TipoDeResposta.MultiplaEscolha, 16, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.Escolas, "Escolas", TipoDeResposta.MultiplaEscolha, 17),
                    P(Questionarios.Proposta.NumeroParticipantes, "Número previsto de participantes", TipoDeResposta.Inteiro, 18, editavelPosAprovacao:=True),
                    P(Questionarios.Proposta.Orcamento, "Recursos/Orçamento", TipoDeResposta.Texto, 19),
                    P(Questionarios.Proposta.CustoDespesas, "Custos/Despesas", TipoDeResposta.Texto, 20)}}
        End Function

        ''' <summary>
        ''' The first two questions carry IDAssociacao set to the proposal's Designacao and
        ''' Estrutura ids, tying them to those proposal answers. AutoAvaliacao has no constants for
        ''' them, so they use literal ids. Only the last three questions can be deleted. Momento de
        ''' realização and Grau de consecução are the mandatory ones.
        ''' </summary>
        Friend Function AutoAvaliacaoPadrao() As Questionario
            ' Ordem 2 places this questionnaire right after the proposal in Get's sorted result.
            Return New Questionario With {
                .ID = Questionarios.AutoAvaliacao.ID, .Nome = Questionarios.AutoAvaliacao.Nome, .Ordem = 2,
                .Perguntas = New List(Of Pergunta) From {
                    P("de4846b8-ca61-45d6-b9ce-9fb66b944429", "Designação da atividade", TipoDeResposta.Texto, 1, idAssociacao:=Questionarios.Proposta.Designacao),
                    P("d08edde5-a753-4a00-bda8-b380f2a709b0", "Estrutura/Área", TipoDeResposta.Combo, 2, idAssociacao:=Questionarios.Proposta.Estrutura),
                    P(Questionarios.AutoAvaliacao.CalendarizacaoDaAtividade, "Momento de realização", TipoDeResposta.Combo, 3, obrigatoria:=True),
                    P(Questionarios.AutoAvaliacao.ObjetivosDoProjetoEducativo, "Objetivos do projeto educativo trabalhados", TipoDeResposta.MultiplaEscolha, 4),
                    P(Questionarios.AutoAvaliacao.AnosDeEscolaridade, "Anos de escolaridade envolvidos", TipoDeResposta.MultiplaEscolha, 5),
                    P(Questionarios.AutoAvaliacao.Turmas, "Turmas envolvidas", TipoDeResposta.MultiplaEscolha, 6),
                    P(Questionarios.AutoAvaliacao.Alunos, "Alunos envolvidos", TipoDeResposta.MultiplaEscolha, 7),
                    P(Questionarios.AutoAvaliacao.Dinamizadores, "Dinamizadores envolvidos", TipoDeResposta.MultiplaEscolha, 8),
                    P("92e48a3b-e591-4f86-90c9-4c873addd2b2", "Grau de consecução dos objetivos", TipoDeResposta.Combo, 9, obrigatoria:=True, podeSerApagado:=True,
                      opcoes:={"Não atingidos", "Parcialmente atingidos", "Atingidos", "Superados"}),
                    P("52c2c0c6-051b-4bb4-94f8-20eced2ca903", "Número de participantes", TipoDeResposta.Inteiro, 10, podeSerApagado:=True),
                    P("b49d91f2-d11d-4cc6-b387-758a589e2792", "Balanço e observações", TipoDeResposta.Texto, 11, podeSerApagado:=True)}}
        End Function

        ''' <summary>
        ''' Two Semáforo questions on the "1"–"5" scale come first and are mandatory. All four
        ''' questions can be deleted, and the Sim/Não question is a single choice.
        ''' </summary>
        Friend Function HeteroAvaliacaoPadrao() As Questionario
            Return New Questionario With {
                .ID = Questionarios.HeteroAvaliacao.ID, .Nome = Questionarios.HeteroAvaliacao.Nome, .Ordem = 3,
                .Perguntas = New List(Of Pergunta) From {
                    P("caf8f3bd-6922-4bee-a28c-1e8dc0f2f34f", "Gostei da atividade", TipoDeResposta.Semaforo, 1, obrigatoria:=True, podeSerApagado:=True, opcoes:=Escala()),
                    P("2309d0ad-6eef-40e0-89fc-96c06a020820", "Aprendi coisas novas", TipoDeResposta.Semaforo, 2, obrigatoria:=True, podeSerApagado:=True, opcoes:=Escala()),
                    P("d2c78e0f-929c-4d42-a736-1d50367c1cb9", "Gostava de voltar a participar numa atividade como esta", TipoDeResposta.Combo, 3, podeSerApagado:=True, opcoes:={"Sim", "Não"}),
                    P("0588ae86-ffd7-448c-8249-25c0abbf6c77", "Comentário", TipoDeResposta.Texto, 4, podeSerApagado:=True)}}
        End Function

        ''' <summary>No Semáforo question here: the participants' export (ExpExcel) reads each student's answer to every Semáforo question.</summary>
        Friend Function HeteroAvaliacaoNaoAlunosPadrao() As Questionario
            ' The global appraisal reuses the "1"–"5" options, but as a Combo (single choice), so
            ' this questionnaire has the scale without any Semáforo question. All three questions
            ' can be deleted; the first two are mandatory.
            Return New Questionario With {
                .ID = Questionarios.HeteroAvaliacaoNaoAlunos.ID, .Nome = Questionarios.HeteroAvaliacaoNaoAlunos.Nome, .Ordem = 4,
                .Perguntas = New List(Of Pergunta) From {
                    P("d415ddb6-f698-4d8c-b0df-5959926406ad", "Apreciação global da atividade", TipoDeResposta.Combo, 1, obrigatoria:=True, podeSerApagado:=True, opcoes:=Escala()),
                    P("e6f05038-c3df-48b8-807c-4abd648a256b", "A atividade cumpriu os objetivos propostos", TipoDeResposta.Combo, 2, obrigatoria:=True, podeSerApagado:=True,
                      opcoes:={"Sim", "Parcialmente", "Não"}),
                    P("4d8d9a13-db65-4d0a-a3b8-a205aa07898e", "Sugestões", TipoDeResposta.Texto, 3, podeSerApagado:=True)}}
        End Function

        ''' <summary>The four questionnaires, in their order.</summary>
        Friend Function Todos() As List(Of Questionario)
            ' The list order matches Ordem 1 to 4. Get walks this list to choose each code's
            ' fallback, so a questionnaire added here appears in every year that has not stored
            ' it.
            Return New List(Of Questionario) From {PropostaPadrao(), AutoAvaliacaoPadrao(), HeteroAvaliacaoPadrao(), HeteroAvaliacaoNaoAlunosPadrao()}
        End Function

    End Module

End Namespace
