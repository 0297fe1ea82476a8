' Holds the fixed codes and names of the four questionnaires, and the ids of the proposal and
' self-evaluation questions that other code addresses directly. QuestionarioService.Get and
' AnalysisHelper find a questionnaire by comparing these ID strings with its stored code.
' QuestionariosPadrao gives the question ids to its built-in questions. The self-evaluation's
' designation and structure questions point back at Proposta.Designacao and Proposta.Estrutura
' through IDAssociacao.
Namespace Questionarios

    ''' <summary>The proposal questionnaire: its id, name and the ids of its fixed questions.</summary>
    Public Class Proposta
        ''' <summary>
        ''' Kept in the Codigo column and compared by exact string equality. Rows stored under any
        ''' other code no longer replace the built-in questionnaire, and Get returns them as an
        ''' extra questionnaire.
        ''' </summary>
        Public Const ID As String = "PROPOSTA"
        ''' <summary>
        ''' Only the built-in questionnaire uses this name; a stored questionnaire keeps the Nome
        ''' saved with it.
        ''' </summary>
        Public Const Nome As String = "Proposta de atividade"

        ''' <summary>The activity's name (Atividade.Nome).</summary>
        Friend Const Designacao As String = "157e3939-9b1e-4b0f-95da-97903133d5f3"
        ''' <summary>
        ''' These ids reach a year's data through the built-in proposal questions, so a stored year
        ''' matches them only where its Pergunta rows kept the same ids.
        ''' </summary>
        Public Const Estrutura As String = "a5a5ac91-f390-48d6-be40-e5e0506477b5"
        Public Const DescricaoResumida As String = "f309a59d-c6b2-432c-afcd-07f8896831ac"
        Public Const ObjetivosProjEdu As String = "0aa2a918-5af6-49c2-9b66-93085460b11a"
        Public Const PublicoAlvo As String = "9bb19f0c-8153-408b-9ef0-a730b6759b11"
        Public Const PublicoAlvoUtilizadores As String = "629afe3e-7df0-41a5-8f58-7acb0aaa1429"
        Public Const Equipas As String = "01f22cc6-5f2c-4ff3-b83b-dca52294e8e7"
        Public Const Dinamizadores As String = "09ea9f04-5cba-49b4-bdde-757231fa7b1c"
        Public Const CategoriaModalidade As String = "b3d7ee1a-c198-4c84-bd7a-beb8e542fc31"
        Public Const Calendarizacao As String = "39746b19-9b02-46ea-9f51-fe930b209bcb"
        Public Const Mes As String = "5c703bc3-199a-4d3d-bcb5-2b8403e05756"
        Public Const Dia As String = "efae2404-3f08-47d4-83d4-e5f93b37a395"
        Public Const Datas As String = "8ed7abbe-2893-48a4-9f20-a22bf13862b5"
        Public Const AnosDeEscolaridade As String = "0f1c17a0-9046-4bd9-93f3-f5e125c8dac8"
        Public Const Turmas As String = "e5989de7-c911-434d-b4ff-3300ddb5d9b5"
        Public Const Alunos As String = "a30ca489-728d-4f09-968f-5e2bf9e07e45"
        Public Const Escolas As String = "b13e5af6-a77c-4879-abaf-421ee18060e0"
        Public Const NumeroParticipantes As String = "6a9552fa-e02b-42d3-b50e-d274a41aa4a2"
        Public Const Orcamento As String = "968d92c0-c45c-4eb8-b9c8-fbaac1447230"
        Public Const CustoDespesas As String = "4e200ea2-d686-46f2-a8c8-ce999599ef83"
    End Class

    ''' <summary>The proponent's (and dinamizadores') evaluation questionnaire.</summary>
    Public Class AutoAvaliacao
        Public Const ID As String = "AUTOAVALIACAO"
        Public Const Nome As String = "Avaliação da atividade (proponente)"

        ''' <summary>
        ''' These are the self-evaluation questions addressed by code; QuestionariosPadrao gives its
        ''' designation and structure questions literal ids instead.
        ''' </summary>
        Public Const CalendarizacaoDaAtividade As String = "c5cb1cd3-1492-49e2-9cf3-eaafe970c7bc"
        Public Const ObjetivosDoProjetoEducativo As String = "cc77c724-681f-4466-8c4b-2c26aa7a0394"
        Public Const AnosDeEscolaridade As String = "b990bb45-8daf-4d84-8176-c9b714d7b269"
        Public Const Turmas As String = "d2afc63e-415f-4de0-b7b2-86223ee4b158"
        Public Const Alunos As String = "5a03b635-6546-4e3a-a163-2a255ab72ab6"
        Public Const Dinamizadores As String = "47f4bb28-780c-4de4-a2a9-3d3eb3f4b704"
    End Class

    ''' <summary>The students' (participants') evaluation questionnaire.</summary>
    Public Class HeteroAvaliacao
        ''' <summary>
        ''' AnalysisHelper takes the active questions of the questionnaire with this code for the
        ''' students' charts.
        ''' </summary>
        Public Const ID As String = "HETEROAVALIACAO"
        Public Const Nome As String = "Avaliação da atividade (alunos participantes)"
    End Class

    ''' <summary>The evaluation questionnaire of participants who are not students.</summary>
    Public Class HeteroAvaliacaoNaoAlunos
        ''' <summary>
        ''' This code is separate from HeteroAvaliacao, so a year stores the two participant
        ''' questionnaires independently.
        ''' </summary>
        Public Const ID As String = "HETEROAVALIACAONAOALUNOS"
        Public Const Nome As String = "Avaliação da atividade (outros participantes)"
    End Class

End Namespace
