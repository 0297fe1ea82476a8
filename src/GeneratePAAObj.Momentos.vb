Imports PAAServices.Atividades
Imports PAAServices.Questionarios

' The tables of activities per term / moment of the class-level plan data (the same columns as the
' plan document's tables in GeneratePAA).
Partial Public Class GeneratePAAObj

    ''' <summary>Table of the activities of a term (before 2019: 1 to 3; 0 = all year long), empty when there are none.</summary>
    Private Function GeraMomento(titulo As String, numMomento As Integer, ano As Integer) As Relatorios.PAA.PAA_002Tabela.Formula
        Return GeraTabela(titulo, GetDataSource(numMomento))
    End Function

    ''' <summary>Table of the activities of a moment of the year (from 2019; 0 = all year long), Nothing when there are none.</summary>
    Private Function GeraMomento2019(titulo As String, idMomento As Integer, ano As Integer) As Relatorios.PAA.PAA_002Tabela.Formula
        Dim lista = GetDataSource2019(idMomento)
        If lista.Count = 0 Then Return Nothing
        Return GeraTabela(titulo, lista)
    End Function

    ''' <summary>
    ''' The header row (number, designation, objectives, organisers, target audience, then the short
    ''' description and the budget, or the questions the plan chose in their place) and one row per activity.
    ''' </summary>
    Private Function GeraTabela(titulo As String, lista As List(Of Atividade)) As Relatorios.PAA.PAA_002Tabela.Formula
        Dim perguntas = AnalysisHelper.GetAnalysisQuestionary(plano.AnoLetivo)
        Dim colunas As New List(Of String)
        For Each id In {Proposta.DescricaoResumida, Proposta.Orcamento}
            Dim equivalente As String = ""
            If plano.EquivalenciasPAA IsNot Nothing AndAlso plano.EquivalenciasPAA.TryGetValue(id, equivalente) AndAlso equivalente <> "" Then id = equivalente
            colunas.Add(id)
        Next

        Dim form As New Relatorios.PAA.PAA_002Tabela.Formula With {.Titulo = titulo}
        Dim cabecalho As New List(Of String) From {"N.º", "Designação", "Objetivos", "Dinamizadores", "Público-alvo"}
        cabecalho.AddRange(colunas.Select(Function(c) If(perguntas.Find(Function(p) p.ID = c)?.Texto, "")))
        form.Tabela.Add(cabecalho.ToArray())

        For Each a In lista.OrderBy(Function(x) x.Numero)
            Dim linha As New List(Of String) From {CStr(a.Numero), a.Nome(), a.ObjectivosTxt(), a.GetAnswer(Proposta.Dinamizadores), a.GetAnswer(Proposta.PublicoAlvo)}
            linha.AddRange(colunas.Select(Function(c) a.GetAnswer(c)))
            form.Tabela.Add(linha.ToArray())
        Next
        Return form
    End Function

End Class
