Imports PAAServices.Atividades
Imports PAAServices.Questionarios

' The tables of activities of the annual plan: one per term / moment, per category/modality
' and per structure/area.
Partial Public Class GeneratePAA

    ''' <summary>Table of the activities of a term (before 2019: 1 to 3; 0 = all year long).</summary>
    Private Function GeraMomento(titulo As String, periodo As Periodo, ano As Integer) As Relatorios.PAA.PAA_002Tabela
        Return GeraTabela(titulo, GetDataSource(periodo))
    End Function

    ''' <summary>Table of the activities of one category/modality.</summary>
    Private Function GeraMomento(categoriaModalidade As String, ano As Integer) As Relatorios.PAA.PAA_002Tabela
        Return GeraTabela(categoriaModalidade, lMainDataSource.Where(Function(x) x.CategoriaModalidade() = categoriaModalidade).ToList())
    End Function

    ''' <summary>Table of the activities of a moment of the year (from 2019; 0 = all year long).</summary>
    Private Function GeraMomento2019(titulo As String, idMomento As Integer, ano As Integer) As Relatorios.PAA.PAA_002Tabela
        Return GeraTabela(titulo, GetDataSource2019(idMomento))
    End Function

    ''' <summary>Table of the activities of one structure/area.</summary>
    Private Function GeraMomentoEstrutura(idEstrutura As Integer, nome As String, ano As Integer) As Relatorios.PAA.PAA_002Tabela
        Return GeraTabela(nome, lMainDataSource.Where(Function(x) x.Estrutura().Contains(idEstrutura)).ToList())
    End Function

    ''' <summary>
    ''' The table's columns: number, designation, objectives, organisers, target audience, then the
    ''' short description and the budget, or the questions the plan chose in their place
    ''' (EquivalenciasPAA). Nothing when there are no activities.
    ''' </summary>
    Private Function GeraTabela(titulo As String, lista As List(Of Atividade)) As Relatorios.PAA.PAA_002Tabela
        If lista.Count = 0 Then Return Nothing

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

        Dim tabela As New Relatorios.PAA.PAA_002Tabela(True)
        tabela.SetFormula(form)
        Return tabela
    End Function

End Class
