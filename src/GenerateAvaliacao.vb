' Builds the "Avaliação da atividade" report from the self-evaluation questionnaire and returns it
' as PDF, Word or Excel bytes. Each report pairs every question's text with that activity's
' answers, sorted and comma-joined, under a header filled from the school data and logo. The
' blank-form overload fills a new Atividade with empty answer lists and hands it to the
' single-activity overload. The list overload renders only evaluated activities. For PDF it merges
' them into one ReportBook; for Word or Excel it zips one file per activity.
Imports PAAServices.Atividades
Imports Telerik.Reporting
Imports Relatorios.PAA
Imports Relatorios.PAA.Extensions
Imports PAAServices.Questionarios
Imports InovarMais.Core.Web.Extensions.Attributes
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Reporting.UiExtensions
Imports InovarMais.Reporting
Imports System.IO

Public Class GenerateAvaliacao


    ''' <summary>
    ''' Questions come from AnalysisHelper for the session's school year. A question appears only if
    ''' its key is present in atv.Questionario, so unanswered questions whose key is absent are
    ''' dropped. The key is IDAssociacao when it is not empty, otherwise ID.
    ''' </summary>
    Public Function Build(atv As Atividade, tipo As ImpressoesHelper.TipoDoc) As Byte()

        'questionario
        Dim lPerguntas = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryAutoAval(UserSession.Get.AnoLetivo)
        '001_PROPOSTA
        Dim Cons = New Relatorios.PAA.PAA_001.Construtor
        Cons.EstadoProposta = "Estado: " + atv.EstadoAtivade.GetDescription
        Cons.TItuloRelatorio = "Avaliação da atividade"
        ' Example: Numero 7 with AnoLetivo 2023 gives " 7/23-24". Substring(2, 2) needs a year of
        ' at least four digits, or it throws.
        If atv.Numero > 0 Then Cons.TItuloRelatorio += String.Format(" {0}/{1}-{2}", atv.Numero, atv.AnoLetivo.ToString.Substring(2, 2), (atv.AnoLetivo + 1).ToString.Substring(2, 2))

        Dim dados As PAAServices.DadosEscola.DadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()
        Cons.EmailEscola = dados.Email
        Cons.FaxEscola = dados.Fax
        Cons.MoradaEscola = dados.Morada
        Cons.TelfEscola = dados.Telefone
        Cons.IDRelatorio = "PAA02"

        Dim Logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo
        ' A logo that fails to decode is ignored and the report is built with no header logo.
        Try
            If Logo.Conteudo IsNot Nothing Then
                Dim x As Image = Image.FromStream(New MemoryStream(Logo.Conteudo))
                Cons.LogotipoCabecalho = x
            End If
        Catch ex As Exception
        End Try

        Dim relat As New Relatorios.PAA.PAA_001.relatorio(Cons)

        Dim cons_formula As New List(Of Relatorios.PAA.PAA_001.Formula)

        For Each pergunta In lPerguntas
            ' The question with this fixed ID is never printed.
            If pergunta.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For
            Dim proposta As New Relatorios.PAA.PAA_001.Formula
            If pergunta.IDAssociacao <> "" Then
                If Not atv.Questionario.ContainsKey(pergunta.IDAssociacao) Then Continue For
                ' ContainsKey has already passed, so the empty-list default is not reached here.
                ' The ValorText values are sorted and joined, so answers "B" and "A" become "A,B".
                proposta.LinhaProposta = Dictionaries.Try(atv.Questionario, pergunta.IDAssociacao, New List(Of PerguntaComRespostas.Resposta)).Select(Function(x) x.ValorText).OrderBy(Function(t) t).Join(",")
            Else
                If Not atv.Questionario.ContainsKey(pergunta.ID) Then Continue For
                proposta.LinhaProposta = Dictionaries.Try(atv.Questionario, pergunta.ID, New List(Of PerguntaComRespostas.Resposta)).Select(Function(x) x.ValorText).OrderBy(Function(t) t).Join(",")
            End If

            proposta.Proposta = pergunta.Texto
            cons_formula.Add(proposta)
        Next
        relat.SetToReport(cons_formula)

        ' Any other TipoDoc returns Nothing instead of a document.
        Select Case tipo
            Case ImpressoesHelper.TipoDoc.PDF
                Return relat.ToPDF
            Case ImpressoesHelper.TipoDoc.Word
                Return relat.ToWord2007
            Case ImpressoesHelper.TipoDoc.Excel
                Return relat.ToExcel2007(False)
            Case Else
                Return Nothing
        End Select

    End Function
    ''' <summary>
    ''' Marks each active question as present with an empty answer list, so the delegated build
    ''' prints it with a blank answer line. Inactive questions get no key and are skipped there.
    ''' Questions come from QuestionarioService here but from AnalysisHelper in the delegate, so a
    ''' row shows only if the keys match.
    ''' </summary>
    Public Function Build(tipo As ImpressoesHelper.TipoDoc) As Byte()
        Dim qq = QuestionarioService.Get(UserSession.Get().AnoLetivo)
        Dim qQuestAval = (From x As Questionario In qq
                         Where x.ID = AutoAvaliacao.ID).SelectMany(Function(x) x.Perguntas)

        Dim a As New Atividade()
        Dim Questionario As New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
        For Each item In qQuestAval
            If item.Ativo Then
                If item.IDAssociacao <> "" Then
                    Questionario(item.IDAssociacao) = New List(Of PerguntaComRespostas.Resposta)
                Else
                    Questionario(item.ID) = New List(Of PerguntaComRespostas.Resposta)
                End If
            End If
        Next
        a.Questionario = Questionario
        Return Build(a, tipo)
    End Function

    ''' <summary>
    ''' Unlike the single-activity build, questions come from the AutoAvaliacao questionnaire with
    ''' no Ativo filter and no ContainsKey skip. Every question except the excluded ID is printed,
    ''' with an empty line when the activity has no answers for it.
    ''' </summary>
    Public Function Build(lAtv As List(Of Atividade), tipo As ImpressoesHelper.TipoDoc) As Byte()
        Dim qq = QuestionarioService.Get(UserSession.Get().AnoLetivo)
        Dim qQuestAval = (From x As Questionario In qq
                         Where x.ID = AutoAvaliacao.ID).SelectMany(Function(x) x.Perguntas)

        Dim lPerguntas = qQuestAval

        'logotipo
        Dim Logo = PAAServices.DadosEscola.DadosEscolaService.GetLogo
        ' Decoded once before the loop, and the same Image instance goes to every activity's
        ' header.
        Dim Bmp_Logo As Drawing.Image = Nothing
        Try
            If Logo.Conteudo IsNot Nothing Then
                Bmp_Logo = Image.FromStream(New MemoryStream(Logo.Conteudo))
            End If
        Catch ex As Exception
        End Try

        Dim cons_relat As New List(Of Byte())
        Dim ext As String = ""
        Dim rb As New ReportBook

        For Each atv In lAtv
            ' Activities in any other state add nothing to the output.
            If atv.EstadoAtivade = EstadoAtivade.Avaliada Then
                Dim Cons = New Relatorios.PAA.PAA_001.Construtor
                Cons.EstadoProposta = "Estado: " + atv.EstadoAtivade.GetDescription
                Cons.TItuloRelatorio = "Avaliação da atividade"
                If atv.Numero > 0 Then Cons.TItuloRelatorio += String.Format(" {0}/{1}-{2}", atv.Numero, atv.AnoLetivo.ToString.Substring(2, 2), (atv.AnoLetivo + 1).ToString.Substring(2, 2))

                Cons.LogotipoCabecalho = Bmp_Logo
                ' School data is fetched again for each evaluated activity.
                Dim dados As PAAServices.DadosEscola.DadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()
                Cons.EmailEscola = dados.Email
                Cons.FaxEscola = dados.Fax
                Cons.MoradaEscola = dados.Morada
                Cons.TelfEscola = dados.Telefone
                Cons.IDRelatorio = "PAA02"

                Dim relat As New Relatorios.PAA.PAA_001.relatorio(Cons)

                Dim cons_formula As New List(Of Relatorios.PAA.PAA_001.Formula)

                For Each pergunta In lPerguntas
                    If pergunta.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For
                    Dim proposta As New Relatorios.PAA.PAA_001.Formula
                    If pergunta.IDAssociacao <> "" Then
                        ' Dictionaries.Try's empty-list default is what turns a missing key into
                        ' an empty LinhaProposta.
                        proposta.LinhaProposta = Dictionaries.Try(atv.Questionario, pergunta.IDAssociacao, New List(Of PerguntaComRespostas.Resposta)).Select(Function(x) x.ValorText).OrderBy(Function(t) t).Join(",")
                    Else
                        proposta.LinhaProposta = Dictionaries.Try(atv.Questionario, pergunta.ID, New List(Of PerguntaComRespostas.Resposta)).Select(Function(x) x.ValorText).OrderBy(Function(t) t).Join(",")
                    End If

                    proposta.Proposta = pergunta.Texto
                    cons_formula.Add(proposta)
                Next
                relat.SetToReport(cons_formula)

                ' PDF reports become pages of one book. Word and Excel reports are rendered to
                ' separate byte arrays at once, and ext records the extension for the zip.
                Select Case tipo
                    Case ImpressoesHelper.TipoDoc.PDF
                        rb.AddPage(relat)
                        ext = ".pdf"
                    Case ImpressoesHelper.TipoDoc.Word
                        cons_relat.Add(relat.ToWord2007)
                        ext = ".docx"
                    Case ImpressoesHelper.TipoDoc.Excel
                        cons_relat.Add(relat.ToExcel2007(False))
                        ext = ".xlsx"
                    Case Else
                End Select

            End If

        Next

        ' ext is set only inside the loop. When no activity is Avaliada for Word or Excel, or tipo
        ' is not PDF, Word or Excel, ext stays "" and the zip branch runs with an empty list.
        If tipo = ImpressoesHelper.TipoDoc.PDF Then
            ' All accumulated PDF pages are exported as a single document.
            Return rb.Export(ImpressoesHelper.TipoDoc.PDF)
        Else
            ' The per-activity files are packed together with the extension from the last
            ' evaluated activity.
            Return Zip.CompressAll(cons_relat, ext)
        End If

    End Function

End Class
