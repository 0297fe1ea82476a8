' Builds the PAA03 participant evaluation report, either filled in with answer tallies for one or
' more activities or as a blank form listing the evaluation questions. For each activity, the
' filled path loads the school contacts and logo, gathers the chart questions for the user's
' school year, collects student and non-student answers, and turns each question into a list of
' option/count pairs. Those pairs feed PAA02_DataSource, which AdicionarItemCaraterizacao and
' LayoutReport.LayoutRepor render to bytes. The list overload renders each activity separately and
' merges the results into one PDF.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports PAAServices.Atividades
Imports PAAServices.Questionarios
Imports Relatorios.PAA.PAA02
Imports Relatorios.PAA.PAA_001
Imports PAAServices.DadosEscola
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Reporting


Public Class GenerateAvalParticipantes

#Region "Builder"

    ''' <summary>
    ''' The question set depends on who answered: student questions are included only when this
    ''' activity has student responses, and non-student questions only when it has non-student
    ''' evaluations.
    ''' </summary>
    Public Function Build(atv As Atividade) As Byte()
        Dim layout = New LayoutReport()
        layout.NomeRelatorio = "PAA03"

        'setup dos contatos
        Dim dadosDaEscola = Global.PAAServices.DadosEscola.DadosEscolaService.Get()
        Dim contato = New LayoutReport.TodosContatos()
        contato.email = dadosDaEscola.Email
        contato.fax = dadosDaEscola.Fax
        contato.telefone = dadosDaEscola.Telefone
        layout.Contatos.Add(contato)

        'gerar pagina
        Dim tituloReport = New LayoutReport.titulo()
        tituloReport.Titulo = atv.Nome

        '--pag32  
        If atv.Numero > 0 Then
            ' The title gets the activity number and a short school-year range built from the last
            ' two digits of AnoLetivo and of AnoLetivo + 1, for example " 5/yy-zz". Substring(2,
            ' 2) needs AnoLetivo to have at least four digits, or it throws.
            tituloReport.Titulo &= $" {atv.Numero}/{atv.AnoLetivo.ToString().Substring(2, 2)}-{(atv.AnoLetivo + 1).ToString().Substring(2, 2)}"
        End If
        layout.DadosTitulo = tituloReport

        Dim logoEscola As Logo = Global.PAAServices.DadosEscola.DadosEscolaService.GetLogo()

        ' Image.FromStream only checks that the logo bytes decode as an image; the raw bytes are
        ' what is stored. A decode failure, or a null logo, is swallowed and the header is simply
        ' left without an image.
        Try
            If logoEscola.Conteudo IsNot Nothing Then
                Using logotipo1 = System.Drawing.Image.FromStream(New MemoryStream(logoEscola.Conteudo))
                    layout.ImagemCabecalho = logoEscola.Conteudo
                End Using
            End If
        Catch ex As Exception
        End Try

        Dim itens_avaliar = New List(Of AdicionarItemCaraterizacao)()

        Dim questoesGraficoAluno = AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get().AnoLetivo)
        Dim questoesGraficoOutro = AnalysisHelper.GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(UserSession.Get().AnoLetivo)

        Dim respostas = StudentResponseService.GetActivityResponses(atv.Id)
        Dim respostasOutros = AvaliacaoParticipanteNaoAlunoService.GetAvaliacoesDaAtividade(atv.Id)

        Dim questoesGrafico As List(Of Pergunta) = New List(Of Pergunta)()
        If (respostas.Any) Then
            questoesGrafico.AddRange(questoesGraficoAluno)
        End If
        If (respostasOutros.Any) Then
            questoesGrafico.AddRange(questoesGraficoOutro)
        End If

        Dim data = New PAA02_DataSource()

        '-- sumario do relatório
        For Each q As Pergunta In questoesGrafico.Where(Function(x) x.TipoDeResposta <> TipoDeResposta.RespostaTexto)

            ' Questions with this ID are skipped, so they never appear in the report.
            If q.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then     'pergunta dos resp PAA
                Continue For
            End If

            Dim questaoItem = New Relatorios.PAA.PAA02.Questao()

            questaoItem.Titulo = q.Texto

            ' Question types other than numeric, single or multiple selection match no case, so
            ' they are still added to the report with an empty option list.
            Select Case q.TipoDeResposta
                Case TipoDeResposta.RespostaNumerica
                    For Each opcao As KeyValuePair(Of String, String) In TrataRespostasNumericas(q, respostas, respostasOutros)
                        questaoItem.Opcoes.Add(New Questao.Resposta() With {.Designacao = opcao.Key, .Valor = opcao.Value})
                    Next
                    Exit Select

                Case TipoDeResposta.SeleccaoMultipla, TipoDeResposta.SeleccaoUnica
                    For Each opcao As KeyValuePair(Of String, String) In TrataRespostasOpcoes(q, respostas, respostasOutros)
                        questaoItem.Opcoes.Add(New Questao.Resposta() With {.Designacao = opcao.Key, .Valor = opcao.Value})
                    Next
                    Exit Select
            End Select

            data.Itens.Add(questaoItem)
        Next


        '-- CaraterizacaoDocumento
        Dim caraterizacao = New Relatorios.PAA.PAA02.AdicionarItemCaraterizacao()
        ' The single data source is wrapped in a one-element list, which is the input shape
        ' AdicionarItemCaraterizacao takes.
        Dim CaraterizacaoDocumento = caraterizacao.AdicionarItemCaraterizacao(New List(Of PAA02_DataSource)({data}), False)

        'gera o report
        Return layout.LayoutRepor(CaraterizacaoDocumento, layout)
    End Function

    ''' <summary>
    ''' Unlike the single-activity overload, the question lists are fetched once before the loop and
    ''' reused for every activity. The layout object is also shared: contacts are added once, while
    ''' the title and logo are overwritten on each pass before that activity is rendered.
    ''' </summary>
    Public Function Build(lAtv As List(Of Atividade)) As Byte()
        Dim questoesGraficoAluno = AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get().AnoLetivo)
        Dim questoesGraficoOutro = AnalysisHelper.GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(UserSession.Get().AnoLetivo)

        Dim layout = New LayoutReport()
        layout.NomeRelatorio = "PAA03"

        'setup dos contatos
        Dim dadosDaEscola = Global.PAAServices.DadosEscola.DadosEscolaService.Get()
        Dim contato = New LayoutReport.TodosContatos()
        contato.email = dadosDaEscola.Email
        contato.fax = dadosDaEscola.Fax
        contato.telefone = dadosDaEscola.Telefone
        layout.Contatos.Add(contato)

        Dim datas = New List(Of Byte())()
        For Each atv As Atividade In lAtv
            'gerar pagina
            Dim tituloReport = New LayoutReport.titulo()

            tituloReport.Titulo = atv.Nome
            '--pag32  
            If atv.Numero > 0 Then
                tituloReport.Titulo &= $" {atv.Numero}/{atv.AnoLetivo.ToString().Substring(2, 2)}-{(atv.AnoLetivo + 1).ToString().Substring(2, 2)}"
            End If
            layout.DadosTitulo = tituloReport

            Dim logoEscola As Logo = Global.PAAServices.DadosEscola.DadosEscolaService.GetLogo()

            Try
                If logoEscola.Conteudo IsNot Nothing Then
                    Using logotipo1 = System.Drawing.Image.FromStream(New MemoryStream(logoEscola.Conteudo))
                        layout.ImagemCabecalho = logoEscola.Conteudo
                    End Using
                End If
            Catch ex As Exception
            End Try

            Dim itens_avaliar = New List(Of AdicionarItemCaraterizacao)()

            Dim respostas = StudentResponseService.GetActivityResponses(atv.Id)
            Dim respostasOutros = AvaliacaoParticipanteNaoAlunoService.GetAvaliacoesDaAtividade(atv.Id)

            Dim questoesGrafico As List(Of Pergunta) = New List(Of Pergunta)()
            If (respostas.Any) Then
                questoesGrafico.AddRange(questoesGraficoAluno)
            End If
            If (respostasOutros.Any) Then
                questoesGrafico.AddRange(questoesGraficoOutro)
            End If

            Dim data = New PAA02_DataSource()

            '-- sumario do relatório
            For Each q As Pergunta In questoesGrafico.Where(Function(x) x.TipoDeResposta <> TipoDeResposta.RespostaTexto)

                If q.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then     'pergunta dos resp PAA
                    Continue For
                End If

                Dim questaoItem = New Relatorios.PAA.PAA02.Questao()

                questaoItem.Titulo = q.Texto

                Select Case q.TipoDeResposta
                    Case TipoDeResposta.RespostaNumerica
                        For Each opcao As KeyValuePair(Of String, String) In TrataRespostasNumericas(q, respostas, respostasOutros)
                            questaoItem.Opcoes.Add(New Questao.Resposta() With {.Designacao = opcao.Key, .Valor = opcao.Value})
                        Next
                        Exit Select

                    Case TipoDeResposta.SeleccaoMultipla, TipoDeResposta.SeleccaoUnica
                        For Each opcao As KeyValuePair(Of String, String) In TrataRespostasOpcoes(q, respostas, respostasOutros)
                            questaoItem.Opcoes.Add(New Questao.Resposta() With {.Designacao = opcao.Key, .Valor = opcao.Value})
                        Next
                        Exit Select
                End Select

                data.Itens.Add(questaoItem)
            Next


            '-- CaraterizacaoDocumento
            Dim caraterizacao = New Relatorios.PAA.PAA02.AdicionarItemCaraterizacao()
            Dim CaraterizacaoDocumento = caraterizacao.AdicionarItemCaraterizacao(New List(Of PAA02_DataSource)({data}), False)

            'gera o report
            datas.Add(layout.LayoutRepor(CaraterizacaoDocumento, layout))

        Next


        ' An empty activity list yields Nothing rather than an empty document.
        If (datas.Count = 0) Then
            Return Nothing
        End If

        Dim ms_datas = New List(Of Stream)()

        ' A single rendering is returned as is; only two or more are wrapped in streams and merged
        ' into one PDF.
        If (datas.Count = 1) Then
            Return datas.First()
        Else
            For Each d In datas
                ms_datas.Add(New MemoryStream(d))
            Next
        End If

        Return Utils.JuntarVariosPDFsNumSo(ms_datas)

    End Function

    ''' <summary>
    ''' Flattens the text values of every student and non-student answer to q into one list, keeping
    ''' duplicates and empty values.
    ''' </summary>
    Private Function TrataRespostasTexto(q As Pergunta, respostas As List(Of StudentResponse), respostasOutros As List(Of AvaliacaoParticipanteNaoAluno)) As List(Of String)
        Dim respostasAlunos As List(Of PerguntaComRespostas.Resposta) = respostas.SelectMany(Function(x) x.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)())).ToList()
        respostasAlunos.AddRange(respostasOutros.SelectMany(Function(x) x.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)())).ToList())

        Return respostasAlunos.Select(Function(t) t.ValorText).ToList()
    End Function

    ''' <summary>
    ''' Counts how often each non-empty answer value occurs across both respondent groups; keys come
    ''' from the answers themselves, not from predefined options. For example, answers "4", "4" and
    ''' "5" give {"4": "3", "5": "1"}. The Integer count is stored as a String through implicit
    ''' conversion.
    ''' </summary>
    Private Function TrataRespostasNumericas(q As Pergunta, respostas As List(Of StudentResponse), respostasOutros As List(Of AvaliacaoParticipanteNaoAluno)) As Dictionary(Of String, String)

        Dim respostasAlunos As List(Of PerguntaComRespostas.Resposta) = respostas.SelectMany(Function(x) x.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)())).ToList()
        respostasAlunos.AddRange(respostasOutros.SelectMany(Function(x) x.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)())).ToList())


        ' Writing by key means a value that appears more than once just rewrites the same count,
        ' so the result holds one entry per distinct ValorText.
        Dim valores = respostasAlunos.Select(Function(x) New With {x.ID, x.ValorText}).Distinct()

        Dim dicResp As Dictionary(Of String, String) = New Dictionary(Of String, String)()

        For Each resp In valores
            If (Not String.IsNullOrEmpty(resp.ValorText)) Then
                dicResp(resp.ValorText) = respostasAlunos.Where(Function(x) x.ValorText = resp.ValorText).Count()
            End If
        Next

        Return dicResp
    End Function

    ''' <summary>
    ''' Keys follow the order of q.OpcoesDeResposta, so every defined option appears, including
    ''' those with a count of "0". Answers whose ValorText matches no option value are ignored. Two
    ''' options sharing a Valor collapse into one entry.
    ''' </summary>
    Private Function TrataRespostasOpcoes(q As Pergunta, respostas As List(Of StudentResponse), respostasOutros As List(Of AvaliacaoParticipanteNaoAluno)) As Dictionary(Of String, String)
        ' Every answer each respondent gave to q is counted. Respondents with no answer add
        ' nothing, and the next line removes any Nothing entries.
        Dim respostasAlunos As List(Of PerguntaComRespostas.Resposta) = respostas.SelectMany(Function(x) x.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)())).ToList()
        respostasAlunos.AddRange(respostasOutros.SelectMany(Function(x) x.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)())).ToList())

        respostasAlunos.RemoveAll(Function(x) x Is Nothing)
        Dim dicResp As Dictionary(Of String, String) = New Dictionary(Of String, String)()

        For Each resp As OpcaoResposta In q.OpcoesDeResposta
            ' Matching is an exact string comparison between the stored answer text and the option
            ' value.
            dicResp(resp.Valor) = respostasAlunos.Where(Function(x) x.ValorText = resp.Valor).Count()
        Next

        Return dicResp
    End Function

#End Region

#Region "Em Branco"

    ''' <summary>
    ''' Overload that takes only an output format and always produces the blank form.
    ''' </summary>
    Public Function Build(type As ImpressoesHelper.TipoDoc) As Byte()
        Return BuildEmpty(type)
    End Function

    ''' <summary>
    ''' Builds the empty form with the older Construtor/relatorio pipeline instead of LayoutReport.
    ''' Only the student question set is used, and each active question contributes just its text.
    ''' No answers are read.
    ''' </summary>
    Public Function BuildEmpty(tipo As ImpressoesHelper.TipoDoc) As Byte()
        Dim questoesGraficoAluno = AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get().AnoLetivo)

        Dim newReport As New Construtor()
        ' The report's status and title are set to empty strings, so the blank form carries
        ' neither.
        newReport.EstadoProposta = "" '- devolve
        newReport.TItuloRelatorio = ""

        Dim dadosDaEscola = Global.PAAServices.DadosEscola.DadosEscolaService.Get()

        newReport.EmailEscola = dadosDaEscola.Email
        newReport.FaxEscola = dadosDaEscola.Fax
        newReport.MoradaEscola = dadosDaEscola.Morada
        newReport.TelfEscola = dadosDaEscola.Telefone

        newReport.IDRelatorio = "PAA03"

        Dim logoEscola As Logo = Global.PAAServices.DadosEscola.DadosEscolaService.GetLogo()

        Try

            ' Here the decoded Image object itself becomes the header logo, unlike the byte array
            ' used in Build. If decoding fails, the exception is swallowed and the form has no
            ' logo.
            If logoEscola.Conteudo IsNot Nothing Then
                Dim logotipo1 = System.Drawing.Image.FromStream(New MemoryStream(logoEscola.Conteudo))
                newReport.LogotipoCabecalho = logotipo1
            End If
        Catch ex As Exception

        End Try

        Dim reportSummaryConstrutor As New relatorio(newReport)

        '-- itens de avaliação
        Dim itens_avaliacao As New List(Of Formula)()


        For Each q In questoesGraficoAluno
            ' Inactive questions are left off the blank form.
            If q.Ativo Then
                Dim itemSumario As New Formula()
                itemSumario.Proposta = q.Texto
                itens_avaliacao.Add(itemSumario)
            End If
        Next

        reportSummaryConstrutor.SetToReport(itens_avaliacao)

        ' The output format is chosen by tipo. Excel is produced with ToExcel2007(False), and any
        ' other value returns Nothing.
        Select Case tipo
            Case ImpressoesHelper.TipoDoc.PDF
                Return reportSummaryConstrutor.ToPDF()
            Case ImpressoesHelper.TipoDoc.Word
                Return reportSummaryConstrutor.ToWord2007()
            Case ImpressoesHelper.TipoDoc.Excel
                Return reportSummaryConstrutor.ToExcel2007(False)
            Case Else
                Return Nothing
        End Select


    End Function

#End Region

End Class
