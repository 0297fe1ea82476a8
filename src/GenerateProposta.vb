' Produces "Proposta de atividade" reports as byte arrays in PDF, Word or Excel form. The first
' Build fills a report builder with school contact data, logo, status and title. It then turns
' each analysis question into a row that pairs the question text with the activity's sorted
' answers. The Build without an activity makes a blank form: it creates an activity whose
' questionnaire holds an empty answer list for each active proposal question, then calls the first
' overload. The list Build repeats the per-activity steps and either merges the PDFs into one or
' zips the other formats.
Imports PAAServices.Atividades
Imports PAAServices.Questionarios
Imports ImpressoesHelper
Imports PAAServices.DadosEscola
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Reporting

''' <summary>
''' PAA_001
''' </summary>
Public Class GenerateProposta

    Public Function Build(atv As Atividade, tipo As ImpressoesHelper.TipoDoc, comDataDeAprovacao As Boolean) As Byte()
        ' The questions come from the current session's school year, not from the activity's
        ' AnoLetivo.
        Dim q As List(Of PAAServices.Questionarios.Pergunta) = AnalysisHelper.GetAnalysisQuestionary(UserSession.Get.AnoLetivo)
        ' Criar o objecto da construção do relatório
        Dim construtor As New Relatorios.PAA.PAA_001.Construtor()
        construtor.EstadoProposta = "Estado: " & InovarMais.Core.Extensions.Enums.GetDescription(atv.EstadoAtivade)
        ' Introduzir o titulo
        construtor.TItuloRelatorio = "Proposta de atividade"
        ' Example: Numero 12 and AnoLetivo 2023 give the title "Proposta de atividade 12/23-24".
        ' Substring(2, 2) needs the year to have at least four digits. A Numero of 0 or less
        ' leaves the bare title.
        If atv.Numero > 0 Then construtor.TItuloRelatorio &= String.Format(" {0}/{1}-{2}", atv.Numero, atv.AnoLetivo.ToString.Substring(2, 2), (atv.AnoLetivo + 1).ToString.Substring(2, 2))
        Dim dadosEsc = PAAServices.DadosEscola.DadosEscolaService.Get
        construtor.EmailEscola = dadosEsc.Email
        construtor.FaxEscola = dadosEsc.Fax
        construtor.MoradaEscola = dadosEsc.Morada
        construtor.TelfEscola = dadosEsc.Telefone
        construtor.IDRelatorio = "PAA01"
        construtor.ComDataAprovacao = comDataDeAprovacao
        Dim logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo
        ' Any failure while reading or decoding the logo is swallowed, and the report is then
        ' built without a header logo.
        Try
            If logo.Conteudo IsNot Nothing Then
                Dim l = System.Drawing.Image.FromStream(New System.IO.MemoryStream(logo.Conteudo))

                construtor.LogotipoCabecalho = l
            End If
        Catch ex As Exception

        End Try

        ' Construir o relatório
        Dim r = New Relatorios.PAA.PAA_001.relatorio(construtor)
        ' Passar a informação
        Dim fórmulas As New List(Of Relatorios.PAA.PAA_001.Formula)
        For Each pergunta In q
            If pergunta.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For
            Dim f As New Relatorios.PAA.PAA_001.Formula
            ' In VB, a Nothing string compares equal to "", so a question without IDAssociacao
            ' takes the Else branch. An associated question reads its answers under the associated
            ' ID. A question with no key in the activity's questionnaire gets no row at all.
            If pergunta.IDAssociacao <> "" Then
                If Not atv.Questionario.ContainsKey(pergunta.IDAssociacao) Then Continue For
                ' The answer texts are sorted and then comma-joined. For example, answers "B" and
                ' "A" give "A,B". An existing key with an empty list gives "".
                f.LinhaProposta = String.Join(",", atv.Questionario.Try(pergunta.IDAssociacao, New List(Of PerguntaComRespostas.Resposta)).Select(Of String)(Function(x) x.ValorText).OrderBy(Function(t) t))
            Else
                If Not atv.Questionario.ContainsKey(pergunta.ID) Then Continue For
                f.LinhaProposta = String.Join(",", atv.Questionario.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta)).Select(Of String)(Function(x) x.ValorText).OrderBy(Function(t) t))
            End If
            f.Proposta = pergunta.Texto
            ' A linked question (one with IDLigacaoPergunta set) is left out when it has no answer
            ' text, so it appears only when answered. The list overload does not apply this check.
            If Not String.IsNullOrEmpty(pergunta.IDLigacaoPergunta) And String.IsNullOrEmpty(f.LinhaProposta) Then
                Continue For
            End If
            fórmulas.Add(f)
        Next
        r.SetToReport(fórmulas)
        ' Produzir o ficheiro
        Dim res As Byte()
        Select Case tipo
            Case ImpressoesHelper.TipoDoc.PDF
                res = r.ToPDF()
            Case ImpressoesHelper.TipoDoc.Word
                res = r.ToWord2007()
            Case ImpressoesHelper.TipoDoc.Excel
                res = r.ToExcel2007
            ' For an unrecognised document type this overload returns Nothing instead of throwing.
            Case Else
                res = Nothing
        End Select

        Return res
    End Function

    Public Function Build(tipo As ImpressoesHelper.TipoDoc, comDataDeAprovacao As Boolean) As Byte()
        Dim qsts = PAAServices.Questionarios.QuestionarioService.Get(UserSession.Get.AnoLetivo)

        ' Only the questions of the questionnaire whose ID equals Proposta.ID are used.
        Dim perguntas = qsts.Where(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).SelectMany(Function(x) x.Perguntas)
        Dim atv As New PAAServices.Atividades.Atividade
        Dim dicQuestionario As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
        For Each result In perguntas.Where(Function(x) x.Ativo)
            If result.Ativo Then
                ' Each active question maps to an empty list, so the ContainsKey checks in the
                ' first Build pass and every row prints with an empty answer. Assigning through
                ' the indexer means a repeated ID overwrites the earlier entry instead of
                ' throwing.
                dicQuestionario(result.ID) = New List(Of PerguntaComRespostas.Resposta)
            End If
        Next
        atv.Questionario = dicQuestionario

        Return Build(atv, tipo, comDataDeAprovacao)
    End Function


    Public Function Build(lAtv As List(Of Atividade), tipo As ImpressoesHelper.TipoDoc, comDataDeAprovacao As Boolean) As Byte()
        Dim q As List(Of PAAServices.Questionarios.Pergunta) = AnalysisHelper.GetAnalysisQuestionary(UserSession.Get.AnoLetivo)

        Dim lBytes As New List(Of Byte())
        Dim extensao As String = ""
        For Each atv In lAtv
            ' Activities whose EstadoAtivade is 0 produce no document.
            If atv.EstadoAtivade = 0 Then Continue For
            ' Criar o objecto da construção do relatório
            Dim construtor As New Relatorios.PAA.PAA_001.Construtor()
            construtor.EstadoProposta = "Estado: " & InovarMais.Core.Extensions.Enums.GetDescription(atv.EstadoAtivade)
            ' Introduzir o titulo
            construtor.TItuloRelatorio = "Proposta de atividade"
            If atv.Numero > 0 Then construtor.TItuloRelatorio &= String.Format(" {0}/{1}-{2}", atv.Numero, atv.AnoLetivo.ToString.Substring(2, 2), (atv.AnoLetivo + 1).ToString.Substring(2, 2))
            Dim dadosEsc = PAAServices.DadosEscola.DadosEscolaService.Get
            construtor.EmailEscola = dadosEsc.Email
            construtor.FaxEscola = dadosEsc.Fax
            construtor.MoradaEscola = dadosEsc.Morada
            construtor.TelfEscola = dadosEsc.Telefone
            construtor.IDRelatorio = "PAA01"
            construtor.ComDataAprovacao = comDataDeAprovacao
            Dim logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo
            Try
                If logo.Conteudo IsNot Nothing Then
                    Dim l = System.Drawing.Image.FromStream(New System.IO.MemoryStream(logo.Conteudo))

                    construtor.LogotipoCabecalho = l
                End If
            Catch ex As Exception

            End Try

            ' Construir o relatório
            Dim r = New Relatorios.PAA.PAA_001.relatorio(construtor)
            ' Passar a informação
            Dim fórmulas As New List(Of Relatorios.PAA.PAA_001.Formula)
            For Each pergunta In q
                If pergunta.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For
                Dim f As New Relatorios.PAA.PAA_001.Formula
                If pergunta.IDAssociacao <> "" Then
                    If Not atv.Questionario.ContainsKey(pergunta.IDAssociacao) Then Continue For
                    f.LinhaProposta = String.Join(",", atv.Questionario.Try(pergunta.IDAssociacao, New List(Of PerguntaComRespostas.Resposta)).Select(Of String)(Function(x) x.ValorText).OrderBy(Function(t) t))
                Else
                    If Not atv.Questionario.ContainsKey(pergunta.ID) Then Continue For
                    f.LinhaProposta = String.Join(",", atv.Questionario.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta)).Select(Of String)(Function(x) x.ValorText).OrderBy(Function(t) t))
                End If
                f.Proposta = pergunta.Texto
                fórmulas.Add(f)
            Next
            r.SetToReport(fórmulas)
            ' Produzir o ficheiro
            Select Case tipo
                Case ImpressoesHelper.TipoDoc.PDF
                    lBytes.Add(r.ToPDF)
                    extensao = ".pdf"
                Case ImpressoesHelper.TipoDoc.Word
                    lBytes.Add(r.ToWord2007)
                    extensao = ".docx"
                Case ImpressoesHelper.TipoDoc.Excel
                    lBytes.Add(r.ToExcel2007)
                    extensao = ".xlsx"
                ' For an unrecognised type nothing is added, and extensao keeps its last value,
                ' which is "" if no case matched.
                Case Else
                    Continue For
            End Select
        Next

        If tipo = ImpressoesHelper.TipoDoc.PDF Then
            Dim lStream As New List(Of IO.Stream)
            ' A single PDF is returned unchanged. Several are wrapped in memory streams and merged
            ' into one document in list order.
            If lBytes.Count = 1 Then
                Return lBytes.First
            End If
            For Each x In lBytes
                lStream.Add(New IO.MemoryStream(x))
            Next
            Return Utils.JuntarVariosPDFsNumSo(lStream)
        End If

        ' Word and Excel outputs are zipped together, and extensao, taken from the last processed
        ' activity, is passed to the zip along with the byte list.
        Return Zip.CompressAll(lBytes, extensao)
    End Function

End Class
