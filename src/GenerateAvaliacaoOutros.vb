' Builds the activity evaluation report ("PAA02"): one report per evaluation record, listing each
' question's text with its sorted, comma-joined answers. The header is filled from the activity's
' state, number and school year plus the school's contact data and logo. The result comes back as
' PDF, Word or Excel bytes. Several reports are merged into one PDF for PDF output, or zipped
' together for the other formats. One overload instead builds an activity with empty answers for
' the active questions and hands it to GenerateAvaliacao.
Imports i9.endpoint.ModuleCalendar
Imports System.Collections.Generic

Imports PAAServices.Questionarios
Imports PAAServices.Atividades
Imports PAAServices

Imports System.Linq
Imports PAAServices.DadosEscola
Imports Telerik.Reporting
Imports InovarMais.Reporting
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections

Imports Relatorios.PAA.PAA_001
Imports Telerik
Imports System.IO
Imports System.Drawing

Public Class GenerateAvaliacaoOutros
    ''' <summary>
    ''' Produces one report per evaluation of the given activity and returns Nothing when the
    ''' activity has none.
    ''' </summary>
    Public Function Build(atv As Atividade, tipo As ImpressoesHelper.TipoDoc) As Byte()

        ' The question list is taken for the session's school year, so the same questions are used
        ' for every evaluation in the loop.
        Dim Questionario As List(Of Pergunta) = AnalysisHelper.GetAnalysisQuestionaryAutoAval(UserSession.Get.AnoLetivo)
        Dim Avs As List(Of AvaliacaoDinamizador) = AvaliacaoDinamizadorService.GetAvaliacoesDaAtividade(atv.Id)

        If Avs.Count = 0 Then Return Nothing

        ' ext keeps the extension of the last format rendered; every pass uses the same tipo, so
        ' all entries share it.
        Dim lRes As New List(Of Byte())
        Dim ext = ""
        For Each Avaliacao As AvaliacaoDinamizador In Avs
            Dim cabecalho = New Construtor()
            cabecalho.EstadoProposta = "Estado: " & GetDescription(atv.EstadoAtivade)
            cabecalho.TItuloRelatorio = "Avaliação da atividade"
            ' Substring(2, 2) keeps the last two digits of the year, so Numero 7 with AnoLetivo
            ' 2030 appends " 7/30-31"; activities numbered zero or less get no suffix.
            If atv.Numero > 0 Then cabecalho.TItuloRelatorio += String.Format(" {0}/{1}-{2}", atv.Numero, atv.AnoLetivo.ToString.Substring(2, 2), (atv.AnoLetivo + 1).ToString.Substring(2, 2))
            ' The evaluator's full name is appended so that reports for several evaluators of one
            ' activity can be told apart.
            cabecalho.TItuloRelatorio += " - " & Utilizadores.UserNameCache.GetUserFullName(Avaliacao.IdUtilizador)

            Dim Escola = DadosEscolaService.Get()
            cabecalho.EmailEscola = Escola.Email
            cabecalho.FaxEscola = Escola.Fax
            cabecalho.MoradaEscola = Escola.Morada
            cabecalho.TelfEscola = Escola.Telefone

            cabecalho.IDRelatorio = "PAA02"

            Dim Logo = DadosEscolaService.GetLogo()
            ' Any failure while decoding the logo is swallowed and the header is left without a
            ' logo; a null content also skips it.
            Try
                If Logo.Conteudo IsNot Nothing Then
                    Dim fotoStream = New MemoryStream(Logo.Conteudo)
                    Dim foto = Image.FromStream(fotoStream)
                    cabecalho.LogotipoCabecalho = foto
                End If
            Catch ex As Exception
            End Try



            Dim r = New relatorio(cabecalho)

            Dim formulas As New List(Of Formula)
            For Each item In Questionario
                ' This question ID is always left out of the report.
                If item.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For

                Dim iitem = New Formula()
                ' Answers are stored under IDAssociacao when it is set, otherwise under the
                ' question's own ID. Questions the evaluation has no answers for are skipped here.
                If item.IDAssociacao <> "" Then
                    If Not Avaliacao.Respostas.ContainsKey(item.IDAssociacao) Then Continue For
                    ' Answer texts are sorted before joining, so answers "b" and "a" print as
                    ' "a,b" whatever order they were stored in.
                    iitem.LinhaProposta = String.Join(",", Avaliacao.Respostas.Try(item.IDAssociacao, New List(Of PerguntaComRespostas.Resposta)()).Select(Function(x) x.ValorText).OrderBy(Function(t) t))
                Else
                    If Not Avaliacao.Respostas.ContainsKey(item.ID) Then Continue For
                    iitem.LinhaProposta = String.Join(",", Avaliacao.Respostas.Try(item.ID, New List(Of PerguntaComRespostas.Resposta)()).Select(Function(x) x.ValorText).OrderBy(Function(t) t))
                End If
                iitem.Proposta = item.Texto

                formulas.Add(iitem)

            Next

            ' The rows are handed to the report before rendering, so they must be complete at this
            ' point.
            r.SetToReport(formulas)

            ' A tipo outside these three cases adds nothing to lRes.
            Select Case tipo
                Case ImpressoesHelper.TipoDoc.PDF
                    lRes.Add(r.ToPDF())
                    ext = ".pdf"
                Case ImpressoesHelper.TipoDoc.Word
                    lRes.Add(r.ToWord2007())
                    ext = ".docx"
                Case ImpressoesHelper.TipoDoc.Excel
                    lRes.Add(r.ToExcel2007(False))
                    ext = ".xlsx"
            End Select
        Next

        ' A single result is returned as is, whatever its format, without merging or zipping.
        If lRes.Count = 1 Then Return lRes.First()

        ' Several PDFs are wrapped in memory streams and combined into one document.
        If ext = ".pdf" Then
            Dim lst As New List(Of Stream)
            For Each l In lRes
                lst.Add(New MemoryStream(l))
            Next
            Return InovarMais.Reporting.Utils.JuntarVariosPDFsNumSo(lst)
        End If

        ' Word and Excel results are packed into one archive using the shared extension.
        Return Zip.CompressAll(lRes, ext)
    End Function
    ''' <summary>
    ''' Builds an activity whose Questionario maps the key of each active question of the
    ''' AutoAvaliacao questionnaire to an empty answer list. Rendering is then delegated to
    ''' GenerateAvaliacao.
    ''' </summary>
    Public Function Build(tipo As ImpressoesHelper.TipoDoc) As Byte()

        Dim quests = QuestionarioService.Get(UserSession.Get.AnoLetivo)
        Dim Questionario = quests.Where(Function(x) x.ID = AutoAvaliacao.ID).SelectMany(Function(x) x.Perguntas)
        Dim atv = New Atividade
        Dim ddd As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))()
        For Each item In Questionario
            If item.Ativo Then
                ' The key follows the same rule as the answer lookup: IDAssociacao when set, else
                ' ID. Questions sharing a key collapse into one entry.
                If item.IDAssociacao <> "" Then
                    ddd(item.IDAssociacao) = New List(Of PerguntaComRespostas.Resposta)()
                Else
                    ddd(item.ID) = New List(Of PerguntaComRespostas.Resposta)()
                End If
            End If

        Next
        atv.Questionario = ddd
        Return New GenerateAvaliacao().Build(atv, tipo)

    End Function
    ''' <summary>
    ''' Batch version: reports for every evaluation of each activity whose state is Realizada, all
    ''' gathered into one output.
    ''' </summary>
    Public Function Build(lAtv As List(Of Atividade), tipo As ImpressoesHelper.TipoDoc) As Byte()

        Dim quests = QuestionarioService.Get(UserSession.Get.AnoLetivo)
        Dim Questionario = quests.Where(Function(x) x.ID = AutoAvaliacao.ID).SelectMany(Function(x) x.Perguntas)

        ' The logo is decoded once and the same Image is reused in every header.
        Dim Logo = DadosEscolaService.GetLogo()
        Dim foto As Image = Nothing
        Try
            If Logo.Conteudo IsNot Nothing Then
                Dim fotoStream = New MemoryStream(Logo.Conteudo)
                foto = Image.FromStream(fotoStream)
            End If
        Catch ex As Exception
        End Try

        Dim lRes As New List(Of Byte())
        Dim ext = ""
        For Each atv In lAtv
            ' Activities in any other state produce no report.
            If atv.EstadoAtivade <> EstadoAtivade.Realizada Then Continue For
            Dim cabecalho = New Construtor()
            cabecalho.EstadoProposta = "Estado: " & GetDescription(atv.EstadoAtivade)
            cabecalho.TItuloRelatorio = "Avaliação da atividade"
            If atv.Numero > 0 Then cabecalho.TItuloRelatorio += String.Format(" {0}/{1}-{2}", atv.Numero, atv.AnoLetivo.ToString.Substring(2, 2), (atv.AnoLetivo + 1).ToString.Substring(2, 2))
            cabecalho.LogotipoCabecalho = foto

            Dim Escola = DadosEscolaService.Get()
            cabecalho.EmailEscola = Escola.Email
            cabecalho.FaxEscola = Escola.Fax
            cabecalho.MoradaEscola = Escola.Morada
            cabecalho.TelfEscola = Escola.Telefone

            cabecalho.IDRelatorio = "PAA02"

            Dim Avs As List(Of AvaliacaoDinamizador) = AvaliacaoDinamizadorService.GetAvaliacoesDaAtividade(atv.Id)
            ' Every evaluation of the activity gets its own report, all built on the same header
            ' object.
            For Each Avaliacao As AvaliacaoDinamizador In Avs
                Dim r = New relatorio(cabecalho)

                Dim formulas As New List(Of Formula)
                For Each item In Questionario
                    If item.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For
                    Dim iitem = New Formula()
                    ' Unlike the single-activity overload, unanswered questions are not skipped.
                    ' They still get a row, using an empty answer list as the fallback.
                    If item.IDAssociacao <> "" Then
                        iitem.LinhaProposta = String.Join(",", Avaliacao.Respostas.Try(item.IDAssociacao, New List(Of PerguntaComRespostas.Resposta)()).Select(Function(x) x.ValorText).OrderBy(Function(t) t))
                    Else
                        iitem.LinhaProposta = String.Join(",", Avaliacao.Respostas.Try(item.ID, New List(Of PerguntaComRespostas.Resposta)()).Select(Function(x) x.ValorText).OrderBy(Function(t) t))
                    End If
                    iitem.Proposta = item.Texto

                    formulas.Add(iitem)
                Next

                r.SetToReport(formulas)

                Select Case tipo
                    Case ImpressoesHelper.TipoDoc.PDF
                        lRes.Add(r.ToPDF())
                        ext = ".pdf"
                    Case ImpressoesHelper.TipoDoc.Word
                        lRes.Add(r.ToWord2007())
                        ext = ".docx"
                    Case ImpressoesHelper.TipoDoc.Excel
                        lRes.Add(r.ToExcel2007(False))
                        ext = ".xlsx"
                End Select
            Next
        Next

        ' Nothing is returned when no activity is Realizada or none has evaluations.
        If lRes.Count = 0 Then Return Nothing
        If ext = ".pdf" Then
            Dim lst As New List(Of Stream)
            ' The single-result shortcut applies only to PDF output; a lone Word or Excel report
            ' is still zipped.
            If lRes.Count = 1 Then Return lRes.First

            For Each l In lRes
                lst.Add(New MemoryStream(l))
            Next
            Return InovarMais.Reporting.Utils.JuntarVariosPDFsNumSo(lst)
        End If

        Return Zip.CompressAll(lRes, ext)
    End Function
End Class
