Imports System.ComponentModel

Namespace PlanosAnuais

    ''' <summary>Sections of the plan's texts: the PAA before 2019 (txt1..txt5 written, read by their section names) and the plan's evaluation.</summary>
    Public Enum TipoTexto
        <Description("Apresentação/Introdução")> txt1 = 1
        <Description("Apresentação/Introdução")> ApresentacaoIntroducao = 1
        <Description("1.º Período")> txt2 = 2
        <Description("1.º Período")> MomentoPlaneamento_1Per = 2
        <Description("2.º Período")> txt3 = 3
        <Description("2.º Período")> MomentoPlaneamento_2Per = 3
        <Description("3.º Período")> txt4 = 4
        <Description("3.º Período")> MomentoPlaneamento_3Per = 4
        <Description("Planeamento global")> txt5 = 5
        <Description("Planeamento global")> PlaneamentoGlobal = 5
        <Description("Apresentação/Introdução")> Avaliacao = 6
        <Description("Apresentação/Introdução")> Apresentacao = 6
        <Description("Avaliação global (ao longo do ano)")> AvaliacaoGlobal = 7
        <Description("Avaliação global (ao longo do ano)")> AoLongoDoAno = 7
        <Description("Genérico")> Genérico = 987987987
        <Description("Contextualização diagnóstica")> ContextualizaçãoDiagnóstica = 654654654
    End Enum

    ''' <summary>
    ''' Kinds of the 2019 texts. The generic and the diagnostic texts are stored under these values as
    ''' their IdMomento (the other texts under the Momento's id), so they lie far from Momento ids.
    ''' </summary>
    Public Enum TipoTexto2019
        <Description("Genérico")> Genérico = 987987987
        <Description("Genérico")> ApresentacaoIntroducao = 987987987
        <Description("Contextualização diagnóstica")> ContextualizaçãoDiagnóstica = 654654654
        <Description("Contextualização diagnóstica")> PlaneamentoGlobal = 654654654
        <Description("Momento")> Outro = 3
        <Description("Momento")> MomentoPlaneamentoPeriodico = 3
    End Enum

    ''' <summary>An objective of the school's educational project, chosen in the proposals by its Sigla.</summary>
    <Serializable>
    Public Class ObjetivoPlanoAnual
        Public Property Sigla As String = ""
        Public Property Descricao As String = ""
        Public Property Ordem As Integer
    End Class

    ''' <summary>A section text of the plan (PAA before 2019, or the plan's evaluation).</summary>
    <Serializable>
    Public Class TextoPlano
        Public Property IdTipoTexto As Integer
        Public Property TituloText As String = ""
        Public Property TextoText As String = ""
    End Class

    ''' <summary>A section text of the 2019 PAA: per Momento, or the generic/diagnostic ones.</summary>
    <Serializable>
    Public Class TextoPlano2019
        Public Property IdMomento As Integer
        Public Property IdTipoTexto As Integer
        Public Property TituloText As String = ""
        Public Property TextoText As String = ""
    End Class

    ''' <summary>The annual plan of a school year.</summary>
    <Serializable>
    Public Class PlanoAnual
        Public Property Id As Integer
        Public Property Nome As String = ""
        ''' <summary>Start year of the school year (2023 = 2023/24).</summary>
        Public Property AnoLetivo As Integer
        Public Property AceitaPropostas As Boolean
        Public Property AceitaAvaliacoes As Boolean
        Public Property DisponovelParaConsulta As Boolean
        Public Property DisponovelParaCalendario As Boolean
        Public Property EnviarNotificacoes As Boolean
        Public Property Objetivos As New List(Of ObjetivoPlanoAnual)
        Public Property Anexos As New List(Of Integer)
        Public Property TextosPAA As New List(Of TextoPlano)
        Public Property TextosPAA2019 As New List(Of TextoPlano2019)
        Public Property TextosAvaliacaoPAA As New List(Of TextoPlano)
        ''' <summary>Replacement columns of the PAA table (column question id -> question id).</summary>
        Public Property EquivalenciasPAA As New Dictionary(Of String, String)
        Public Property inicio1p As Date?
        Public Property fim1p As Date?
        Public Property inicio2p As Date?
        Public Property fim2p As Date?
        Public Property inicio3p As Date?
        Public Property fim3p As Date?

        Public Function IsNew() As Boolean
            Return Id = 0
        End Function
    End Class

    ''' <summary>Publication record of a plan attachment.</summary>
    <Serializable>
    Public Class PublicacaoAnexo
        Public Property Id As Integer
        Public Property IdAnexo As Integer
        Public Property Publicar As Boolean
        Public Property DataPublicacao As Date?
    End Class

    ''' <summary>An attachment of a plan: the file and its publication.</summary>
    <Serializable>
    Public Class AnexoPlano
        Public Property rFicheiro As Ficheiros.Ficheiro
        Public Property rPublicacao As PublicacaoAnexo
    End Class

    ''' <summary>A plurianual activity of an earlier year recovered into a year as a new activity.</summary>
    <Serializable>
    Public Class PropostaPlurianualRecuperada
        Public Property IdAtividadeOrigem As Integer
        Public Property IdAtividadeNew As Integer
    End Class

End Namespace
