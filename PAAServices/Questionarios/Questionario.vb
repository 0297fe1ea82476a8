Imports System.ComponentModel

Namespace Questionarios

    ''' <summary>
    ''' How a question is answered. The screens use several names for one kind of answer; the names
    ''' of one kind share its value (and its description).
    ''' </summary>
    Public Enum TipoDeResposta
        <Description("Preenchimento livre")> Texto = 0
        <Description("Preenchimento livre")> Escrever = 0
        <Description("Preenchimento livre")> InserirTexto = 0
        <Description("Preenchimento livre")> RespostaTexto = 0
        <Description("Preenchimento livre")> TextBox = 0
        <Description("Preenchimento livre")> PreenchimentoLivre = 0
        <Description("Preenchimento livre")> [String] = 0
        <Description("Preenchimento livre")> Área_de_Texto = 0
        <Description("Preenchimento livre")> SimIntervaloTexto = 0

        <Description("Escolha única")> Combo = 1
        <Description("Escolha única")> ComboBox = 1
        <Description("Escolha única")> Escolha_unica = 1
        <Description("Escolha única")> UmaEscolha = 1
        <Description("Escolha única")> SeleccaoUnica = 1
        <Description("Escolha única")> VariasOpcoes = 1
        <Description("Escolha única")> EscolhaOpcoes = 1

        <Description("Escolha múltipla")> Escolha_multipla = 2
        <Description("Escolha múltipla")> MultiplaEscolha = 2
        <Description("Escolha múltipla")> SeleccaoMultipla = 2
        <Description("Escolha múltipla")> MultiplasOpcoes = 2

        <Description("Numérico")> Inteiro = 3
        <Description("Numérico")> Numero = 3
        <Description("Numérico")> Int = 3

        <Description("Data")> Data = 4

        <Description("Semáforo")> Semaforo = 5
        <Description("Semáforo")> Numerico = 5
        <Description("Semáforo")> RespostaNumerica = 5

        <Description("Não aplicável")> NaoAplicavel = 6
    End Enum

    ''' <summary>A selectable option of a question. ID is text: ids, enum values and siglas alike.</summary>
    <Serializable>
    Public Class OpcaoResposta
        Public Property ID As String
        Public Property Valor As String
        Public Property Ativo As Boolean = True
        Public Property PodeAlterar As Boolean = True
    End Class

    ''' <summary>A question of a questionnaire.</summary>
    <Serializable>
    Public Class Pergunta
        Public Property ID As String
        ''' <summary>Proposal question whose answers this (evaluation) question shows.</summary>
        Public Property IDAssociacao As String = ""
        ''' <summary>Parent question; this one is shown only when the parent's answer is LigacaoRepostaPergunta.</summary>
        Public Property IDLigacaoPergunta As String = ""
        Public Property LigacaoRepostaPergunta As String = ""
        Public Property Texto As String
        Public Property ToolTip As String = ""
        Public Property TipoDeResposta As TipoDeResposta
        Public Property OpcoesDeResposta As New List(Of OpcaoResposta)
        Public Property Ordem As Integer
        Public Property Ativo As Boolean = True
        Public Property RespostaObrigatoria As Boolean
        Public Property PodeSerApagado As Boolean
        Public Property PodeSerDesativada As Boolean = True
        Public Property PodeSerEditadaPosAprovacao As Boolean
    End Class

    ''' <summary>The answers the form gives to one question.</summary>
    <Serializable>
    Public Class PerguntaComRespostas
        Public Property Pergunta As String
        Public Property Respostas As New List(Of Resposta)

        ''' <summary>One answer: ID is the chosen option's id ("" for free text), ValorText the text shown.</summary>
        <Serializable>
        Public Class Resposta
            Public Property ID As String
            Public Property ValorText As String
        End Class
    End Class

    ''' <summary>A questionnaire of a school year (Proposta, AutoAvaliacao, HeteroAvaliacao, HeteroAvaliacaoNaoAlunos).</summary>
    <Serializable>
    Public Class Questionario
        Public Property ID As String
        Public Property Nome As String
        Public Property Ordem As Integer
        Public Property Perguntas As New List(Of Pergunta)

        ''' <summary>Questions by Ordem, each followed by the questions that depend on it (depth first).</summary>
        Public Function GetPerguntasOrdenadas() As List(Of Pergunta)
            Dim result As New List(Of Pergunta)
            Dim ids = New HashSet(Of String)(Perguntas.Select(Function(x) x.ID))
            Dim raizes = Perguntas.Where(Function(x) String.IsNullOrEmpty(x.IDLigacaoPergunta) OrElse Not ids.Contains(x.IDLigacaoPergunta))
            For Each p In raizes.OrderBy(Function(x) x.Ordem)
                AdicionaComFilhas(p, result)
            Next
            Return result
        End Function

        Private Sub AdicionaComFilhas(p As Pergunta, result As List(Of Pergunta))
            If result.Contains(p) Then Return
            result.Add(p)
            For Each f In Perguntas.Where(Function(x) x.IDLigacaoPergunta = p.ID).OrderBy(Function(x) x.Ordem)
                AdicionaComFilhas(f, result)
            Next
        End Sub

        ''' <summary>Depth of a question in the dependency tree: 1 for a question that depends on none.</summary>
        Public Function Profundidade(p As Pergunta) As Integer
            Dim nivel = 1
            Dim atual = p
            Dim vistos As New HashSet(Of String)
            While atual IsNot Nothing AndAlso Not String.IsNullOrEmpty(atual.IDLigacaoPergunta) AndAlso vistos.Add(atual.ID)
                Dim idPai = atual.IDLigacaoPergunta
                atual = Perguntas.FirstOrDefault(Function(x) x.ID = idPai)
                If atual IsNot Nothing Then nivel += 1
            End While
            Return nivel
        End Function
    End Class

End Namespace
