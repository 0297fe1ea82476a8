Imports PAAServices.Questionarios

Namespace Graficos

    ''' <summary>
    ''' Counts answers for the charts. Each item (an activity, a student's or another participant's
    ''' answers) is a dictionary question id -> answers; a category is an answer's text, so an item
    ''' with several answers to the question counts once in each of them. Percentages are taken over
    ''' all the items given.
    ''' </summary>
    Friend Class Contagem

        Private Const ChaveQuantidade As String = "Total"
        Private Const ChavePercentagem As String = "%"

        ''' <summary>One InfoGrafico per answer of opcao, with one value: the count (or percentage) of items.</summary>
        Friend Shared Function SingleColumn(itens As List(Of Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))), opcao As String, percentagem As Boolean, objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As List(Of InfoGrafico)
            Dim lCategorias = Categorias(itens, opcao, objetivos)
            Dim chave = If(percentagem, ChavePercentagem, ChaveQuantidade)
            Dim lista As New List(Of InfoGrafico)
            For Each c In lCategorias
                Dim n = itens.Where(Function(i) Rotulos(i, opcao, objetivos).Contains(c)).Count
                Dim info As New InfoGrafico With {.SerieName = c, .FieldName = c}
                info.DicValues(chave) = Valor(n, itens.Count, percentagem)
                lista.Add(info)
            Next
            Return lista
        End Function

        ''' <summary>
        ''' One InfoGrafico per answer of opcao1; its values are keyed by every answer of opcao2 (the
        ''' same keys, in the same order, in all of them): the count (or percentage) of items with both.
        ''' </summary>
        Friend Shared Function MultiColumn(itens As List(Of Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))), opcao1 As String, opcao2 As String, percentagem As Boolean, objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As List(Of InfoGrafico)
            Dim linhas = Categorias(itens, opcao1, objetivos)
            Dim colunas = Categorias(itens, opcao2, objetivos)
            Dim lista As New List(Of InfoGrafico)
            For Each l In linhas
                Dim daLinha = itens.Where(Function(i) Rotulos(i, opcao1, objetivos).Contains(l)).ToList
                Dim info As New InfoGrafico With {.SerieName = l, .FieldName = l}
                For Each c In colunas
                    Dim n = daLinha.Where(Function(i) Rotulos(i, opcao2, objetivos).Contains(c)).Count
                    info.DicValues(c) = Valor(n, itens.Count, percentagem)
                Next
                lista.Add(info)
            Next
            Return lista
        End Function

        Private Shared Function Valor(n As Integer, total As Integer, percentagem As Boolean) As Double
            If Not percentagem Then Return n
            Return If(total = 0, 0, n * 100.0 / total)
        End Function

        ''' <summary>The distinct answer texts of opcao over all items, ordered by option id when it is a number (months, moments), then by text.</summary>
        Private Shared Function Categorias(itens As List(Of Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))), opcao As String, objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As List(Of String)
            Dim ids As New Dictionary(Of String, String)
            For Each i In itens
                If Not i.ContainsKey(opcao) OrElse i(opcao) Is Nothing Then Continue For
                For Each r In i(opcao)
                    Dim texto = Rotulo(r, opcao, objetivos)
                    If texto <> "" AndAlso Not ids.ContainsKey(texto) Then ids(texto) = r.ID
                Next
            Next
            Return ids.OrderBy(Function(kv)
                                   Dim n As Integer
                                   Return If(Integer.TryParse(kv.Value, n), n, Integer.MaxValue)
                               End Function).
                       ThenBy(Function(kv) kv.Key).
                       Select(Function(kv) kv.Key).ToList
        End Function

        Private Shared Function Rotulos(item As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta)), opcao As String, objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As List(Of String)
            If Not item.ContainsKey(opcao) OrElse item(opcao) Is Nothing Then Return New List(Of String)
            Return item(opcao).Select(Function(r) Rotulo(r, opcao, objetivos)).ToList
        End Function

        ''' <summary>The text of an answer; an objective of the educational project is named by its description, not its sigla.</summary>
        Private Shared Function Rotulo(r As PerguntaComRespostas.Resposta, opcao As String, objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As String
            Dim texto = If(r.ValorText, "").Trim
            If objetivos IsNot Nothing AndAlso (opcao = Proposta.ObjetivosProjEdu OrElse opcao = AutoAvaliacao.ObjetivosDoProjetoEducativo) Then
                Dim o = objetivos.Find(Function(x) x.Sigla = r.ID OrElse x.Sigla = texto)
                If o IsNot Nothing Then Return o.Descricao
            End If
            Return texto
        End Function

    End Class

End Namespace
