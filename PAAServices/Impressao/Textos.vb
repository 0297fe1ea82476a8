' Reads and writes the observation texts printed beside the statistics tables and charts of the
' reports, kept in TextoImpressao by school year, kind, period and item. TextosServices.Get lists
' every item of the enum that matches the kind, fills in the stored text where there is one, and
' flags chart items by their description. Textos.Get then looks a text up by item number. Save
' writes every line back as an upsert, so a Textos from Get must keep its AnoLetivo, Tipo and
' Periodo for its texts to land on the same rows.
Imports System.ComponentModel
Imports PAAServices.Atividades

Namespace Impressao

    ''' <summary>
    ''' Kinds of observation texts. The screens that write them and the reports that read them use
    ''' different names: the PAA's statistics (written as ComentarioEstatistica / EstatisticaValores,
    ''' read as GraficosEstatistica) and the plan evaluation's (written as GraficosAvaliacao, read as
    ''' AvaliacaoPAA) share a value.
    ''' </summary>
    Public Enum TipoTextos
        ''' <summary>
        ''' These names share value 1, so a text written under ComentarioEstatistica or
        ''' EstatisticaValores is found when a report reads GraficosEstatistica.
        ''' </summary>
        <Description("Estatística do PAA")> GraficosEstatistica = 1
        <Description("Estatística do PAA")> ComentarioEstatistica = 1
        <Description("Estatística do PAA")> EstatisticaValores = 1
        ''' <summary>
        ''' Value 2 is the only kind that selects the ItemsEstatisticaAvaliacaoPAA list in
        ''' TextosServices.Get.
        ''' </summary>
        <Description("Estatística da avaliação do PAA")> AvaliacaoPAA = 2
        <Description("Estatística da avaliação do PAA")> GraficosAvaliacao = 2
    End Enum

    Public Class ImpressoesHelper
        Public Enum TipoDoc
            PDF = 0
            Word = 1
            Excel = 2
        End Enum
    End Class

    ''' <summary>The observation texts of the tables and charts of a report, for a year and a period.</summary>
    Public Class Textos
        ''' <summary>
        ''' The key fields are Friend, set by TextosServices.Get from its arguments and used by Save
        ''' as the row key.
        ''' </summary>
        Friend Property AnoLetivo As Integer
        Friend Property Tipo As TipoTextos
        Friend Property Periodo As Integer
        ''' <summary>
        ''' TextosServices.Get fills this with one line per enum item, in the enum's value order.
        ''' </summary>
        Public Property Linhas As New List(Of Linha)

        ''' <summary>The text of an item (an ItemsEstatisticaPAA or ItemsEstatisticaAvaliacaoPAA value); "" when none.</summary>
        Public Function [Get](item As Integer) As String
            ' The first line with the item wins; a missing item or a Nothing text gives "".
            Dim l = Linhas.FirstOrDefault(Function(x) x.IdEnum = item)
            Return If(l Is Nothing OrElse l.TextoDescription Is Nothing, "", l.TextoDescription)
        End Function

        ''' <summary>
        ''' IdEnum is the item's enum value, Descricao its description, and isGraph is true when
        ''' that description begins with "Gráfico".
        ''' </summary>
        Public Class Linha
            Public Property IdEnum As Integer
            Public Property Descricao As String = ""
            Public Property TextoDescription As String = ""
            Public Property isGraph As Boolean
        End Class
    End Class

    ''' <summary>The observation texts (TextoImpressao table).</summary>
    Public Class TextosServices

        ''' <summary>Items of the PAA's statistics pages.</summary>
        Public Enum ItemsEstatisticaPAA
            <Description("Visão global")> VisaoGlobal = 1
            <Description("Gráfico - Calendarização")> Calendario = 2
            <Description("Tabela - Público-alvo")> PublicoAlvo = 3
            <Description("Gráfico - Público-alvo")> PublicoAlvo2 = 4
            <Description("Gráfico - Objetivos do projeto educativo")> ProjetoEducativo = 5
            <Description("Tabela - Estrutura/Área")> EstruturaArea = 6
            <Description("Gráfico - Estrutura/Área")> EstruturaArea2 = 7
            <Description("Tabela - Ano de escolaridade")> AnoEscolaridade = 8
            <Description("Gráfico - Ano de escolaridade")> AnoEscolaridade2 = 9
            <Description("Tabela - Categoria/Modalidade")> CategoriaModalidade = 10
        End Enum

        ''' <summary>Items of the plan evaluation's statistics pages.</summary>
        Public Enum ItemsEstatisticaAvaliacaoPAA
            <Description("Gráfico - Atividades previstas por estado")> GraficoAtividadesPrevistasEstado = 1
            <Description("Gráfico - Estruturas/Áreas")> GraficoEstruturasArea = 2
            <Description("Gráfico - Categorias/Modalidades")> GraficoCategoriasModalidades = 3
            <Description("Gráfico - Público-alvo")> GraficoPublicoAlvo = 4
            <Description("Gráfico - Anos de escolaridade")> GraficoAnosEscola = 5
            <Description("Gráfico - Momento de realização (global)")> GraficoGlobalMomentoRealizacao = 6
            <Description("Gráfico - Momento de realização")> GraficoMomentoRealizacao = 7
            <Description("Tabela - Estruturas/Áreas")> TabelaEstruturas = 8
            <Description("Tabela - Categorias/Modalidades")> TabelaCategorias = 9
            <Description("Tabela - Público-alvo")> TabelaPublicoAlvo = 10
            <Description("Tabela - Anos de escolaridade")> TabelaNAno = 11
            <Description("Tabela - Objetivos do projeto educativo")> TabelaObj = 12
            <Description("Gráfico - Atividades previstas (duplo)")> GraficoAtividadesPrevistasDuplo = 13
            <Description("Gráfico - Público-alvo (duplo)")> GraficoPublicoAlvoDuplo = 14
            <Description("Gráfico - Atividades previstas por estrutura/área")> GraficoAtividadesPrevistasEstrutura = 15
            <Description("Gráfico - Atividades previstas por categoria/modalidade")> GraficoAtividadesPrevistasCategoria = 16
            <Description("Gráfico - Atividades previstas por público-alvo")> GraficoAtividadesPrevistasPublico = 17
            <Description("Gráfico - Atividades previstas por ano de escolaridade")> GraficoAtividadesPrevistasANo = 18
            <Description("Gráfico - Atividades previstas por objetivo")> GraficoAtividadesPrevistasObjetivos = 19
            <Description("Gráfico - Atividades previstas (anos anteriores)")> GraficoAtividadesPrevistas = 20
        End Enum

        ''' <summary>The texts of a year, kind and period (0 = global; a Momento id or term number otherwise), one line per item.</summary>
        Public Shared Function [Get](anoLetivo As Integer, tipo As TipoTextos, periodo As Integer) As Textos
            Dim t As New Textos With {.AnoLetivo = anoLetivo, .Tipo = tipo, .Periodo = periodo}
            ' Any kind other than AvaliacaoPAA (value 2) uses the PAA items, so all three value-1
            ' names list ItemsEstatisticaPAA.
            Dim itens As Type = If(tipo = TipoTextos.AvaliacaoPAA, GetType(ItemsEstatisticaAvaliacaoPAA), GetType(ItemsEstatisticaPAA))
            Dim guardados As New Dictionary(Of Integer, String)
            For Each r As DataRow In Consulta("SELECT IdEnum, TextoDescription FROM TextoImpressao WHERE AnoLetivo = @ano AND TipoTextos = @tipo AND Periodo = @periodo",
                                              Par("@ano", anoLetivo), Par("@tipo", CInt(tipo)), Par("@periodo", periodo)).Rows
                ' Assigning by index instead of Add tolerates two rows with the same IdEnum: the
                ' last one read is kept.
                guardados(Int(r, "IdEnum")) = Str(r, "TextoDescription")
            Next
            ' The lines follow the enum, not the table: an item with no stored row still gets a
            ' line with "", and a stored IdEnum that is not in the enum is dropped.
            For Each valor As [Enum] In [Enum].GetValues(itens)
                Dim descricao = DescricaoDoEnum(valor)
                Dim id = Convert.ToInt32(valor)
                Dim texto As String = Nothing
                ' TryGetValue leaves texto as Nothing when the item has no row, and the next line
                ' turns that into "".
                guardados.TryGetValue(id, texto)
                ' isGraph depends only on whether DescricaoDoEnum's text starts with "Gráfico", so
                ' changing a description can move an item between tables and charts.
                t.Linhas.Add(New Textos.Linha With {.IdEnum = id, .Descricao = descricao, .isGraph = descricao.StartsWith("Gráfico"), .TextoDescription = If(texto, "")})
            Next
            Return t
        End Function

        ''' <summary>
        ''' Writes every line, changed or not, one statement per line.
        ''' </summary>
        Public Shared Sub Save(t As Textos)
            For Each l In t.Linhas
                ' When the insert collides with an existing unique key, the row's text is replaced
                ' instead, so saving the same Textos twice overwrites rather than duplicates,
                ' provided that key covers the year, kind, period and item.
                Executa("INSERT INTO TextoImpressao (AnoLetivo, TipoTextos, Periodo, IdEnum, TextoDescription) VALUES (@ano, @tipo, @periodo, @item, @texto) " &
                        "ON DUPLICATE KEY UPDATE TextoDescription = @texto",
                        Par("@ano", t.AnoLetivo), Par("@tipo", CInt(t.Tipo)), Par("@periodo", t.Periodo), Par("@item", l.IdEnum), Par("@texto", If(l.TextoDescription, "")))
            Next
        End Sub

    End Class

End Namespace
