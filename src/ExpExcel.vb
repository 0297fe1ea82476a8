' Builds an Excel workbook, returned as bytes, with three sheets. GetExcel first copies every row
' of the DataTable into the first sheet as text. If the session holds participant data, it then
' loads the student and/or non-student question lists and tallies each question's answers across
' all session entries. Each question becomes a block of rows: questions with a reply type other
' than zero get counted tables, and type zero questions list each text answer. A block goes to the
' student sheet when its ID came from the student questionnaire, and to the other sheet otherwise.
Imports System.Drawing
Imports i9.ExcelManager
Imports System.Linq
Imports System
Imports System.Collections.Generic
Imports PAAServices.Questionarios
Imports PAAServices.Atividades
Imports InovarMais.Core.Extensions.Collections

Public Class ExpExcel
    ''' <summary>
    ''' All three sheets are always added. The session check only decides whether the two evaluation
    ''' sheets get any rows.
    ''' </summary>
    Public Shared Function GetExcel(ByVal dt As DataTable) As Byte()

        Dim MyXlsx As PrettyXLSX = New PrettyXLSX()
        Dim bgColor As Short = 64
        Dim font As Short = 12
        Dim hAlignCent As HorizontalAlignment = 2
        Dim hAlignLeft As HorizontalAlignment = 1
        ' The same value is used for the header cells and as the sheet default passed to AddSheet.
        Dim defaultHeigh As Integer = 12

        Dim ptrTab As New List(Of PrettyXLSX.Cell())
        Dim ptrLine As New List(Of PrettyXLSX.Cell)

        ' The header row has one centered cell per column, in table order. Data rows are built in
        ' the same column order so their cells line up under it.
        For Each col As DataColumn In dt.Columns
            ptrLine.Add(New PrettyXLSX.Cell(col.ColumnName, 1, bgColor, hAlignCent, defaultHeigh))
        Next

        ptrTab.Add(ptrLine.ToArray())

        For Each gRow As DataRow In dt.Rows
            ptrLine = New List(Of PrettyXLSX.Cell)

            For Each col As DataColumn In dt.Columns

                Dim txtValue As String = ""

                ' DBNull becomes an empty cell. Any other value is converted to String implicitly,
                ' so numbers or dates are written in their default text form.
                If gRow(col.ColumnName) IsNot DBNull.Value Then
                    txtValue = gRow(col.ColumnName)
                End If

                ptrLine.Add(New PrettyXLSX.Cell(txtValue, 1, bgColor, hAlignLeft))
            Next

            ptrTab.Add(ptrLine.ToArray())
        Next

        MyXlsx.AddSheet(ptrTab, "Atividades", defaultHeigh, 0)

        Dim ptrTabAllAlunos As New List(Of PrettyXLSX.Cell())
        Dim ptrTabAllNaoAlunos As New List(Of PrettyXLSX.Cell())

        If UserSession.Get.listaAtividadesParticipantesParaGraficos IsNot Nothing Then

            ' Each flag is true when at least one session entry has a participant of that kind. A
            ' questionnaire is loaded only when someone of that kind could have answered it.
            Dim showAlunos As Boolean = UserSession.Get.listaAtividadesParticipantesParaGraficos.Any(Function(x) x.Value.Alunos.Any)
            Dim showProfessores As Boolean = UserSession.Get.listaAtividadesParticipantesParaGraficos.Any(Function(x) x.Value.NaoAlunos.Any)


            Dim allPerguntasAdd As New List(Of Pergunta)
            Dim perguntaDestaque As New List(Of String)


            If showAlunos Then
                Dim questionarioAluno = AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get.AnoLetivo)
                allPerguntasAdd.AddRange(questionarioAluno)
                ' The ID list is taken before the non-student questions are appended, so it holds
                ' student question IDs only. It later routes blocks between the two sheets. An ID
                ' that appears in both questionnaires goes to the student sheet.
                perguntaDestaque = allPerguntasAdd.Select(Function(x) x.ID).Distinct.ToList
            End If

            If showProfessores Then
                allPerguntasAdd.AddRange(AnalysisHelper.GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(UserSession.Get.AnoLetivo))
            End If

            ' All counted blocks are built first and text blocks afterwards, so on each sheet the
            ' counted questions come before the text ones.
            For Each pergunta In allPerguntasAdd.Where(Function(x) x.TipoDeResposta <> 0)

                Dim ptrTabPergunta As New List(Of PrettyXLSX.Cell())

                ptrTabPergunta.Add({New PrettyXLSX.Cell(pergunta.Texto, 2, font, hAlignLeft)})

                Dim countRespostas As Integer = 0


                Select Case pergunta.TipoDeResposta
                    Case TipoDeResposta.Semaforo

                        Dim allRespostas As New List(Of PerguntaComRespostas.Resposta)

                        ' Students contribute only the first answer they gave to this question,
                        ' and those with none are skipped. Non-students contribute every answer
                        ' they gave.
                        allRespostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(x) x.Alunos).Select(Function(x) x.Respostas.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta)).FirstOrDefault).Where(Function(x) x IsNot Nothing).ToList())
                        allRespostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(x) x.NaoAlunos).SelectMany(Function(x) x.Respostas.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())

                        ' There is one row per distinct text, matching the count, which matches on
                        ' text alone.
                        Dim respostasUniques = allRespostas.Select(Function(x) New With {Key x.ValorText}).Distinct

                        ' Only numeric answer texts feed the average and the Total. For example,
                        ' answers "3", "3", "5" and "" give rows 3→2, 5→1 and ""→1. That yields
                        ' totalAlunos=3, valueTotal=11, an average of 3.67, and a Total of 3, not
                        ' 4.
                        Dim totalAlunos As Integer = 0
                        Dim valueTotal As Integer = 0

                        For Each itemResp In respostasUniques

                            Dim qtdRespostasIgualLimiteInferior = allRespostas.Where(Function(x) x.ValorText = itemResp.ValorText).Count()

                            If IsNumeric(itemResp.ValorText) Then
                                totalAlunos += qtdRespostasIgualLimiteInferior
                                valueTotal += qtdRespostasIgualLimiteInferior * CInt(itemResp.ValorText)
                            End If

                            ptrTabPergunta.Add({New PrettyXLSX.Cell(itemResp.ValorText, 1, bgColor, hAlignLeft),
                                                New PrettyXLSX.Cell(qtdRespostasIgualLimiteInferior.ToString, 1, bgColor, hAlignLeft)})
                        Next

                        countRespostas += totalAlunos

                        ' The average row is left out when there are no numeric answers, which
                        ' avoids dividing by zero. It is rounded to two decimals, with midpoints
                        ' rounded away from zero.
                        If totalAlunos > 0 Then ptrTabPergunta.Add({New PrettyXLSX.Cell("Média " & Math.Round(valueTotal / totalAlunos, 2, MidpointRounding.AwayFromZero), 0, bgColor, hAlignLeft)})

                    Case TipoDeResposta.MultiplaEscolha, TipoDeResposta.EscolhaOpcoes

                        Dim allRespostas As New List(Of PerguntaComRespostas.Resposta)

                        ' Each participant gives every answer it chose. Nothing entries, if any, are
                        ' removed below.
                        allRespostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(x) x.Alunos).SelectMany(Function(x) x.Respostas.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
                        allRespostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(x) x.NaoAlunos).SelectMany(Function(x) x.Respostas.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
                        allRespostas.RemoveAll(Function(x) x Is Nothing)
                        ' Rows follow the question's own option order, and an option nobody chose
                        ' still gets a row with 0. An answer whose text matches no option is
                        ' counted nowhere, so the Total sums matched answers only.
                        For Each opcao In pergunta.OpcoesDeResposta

                            Dim qtdRespostasIgualLimiteInferior = allRespostas.Where(Function(x) x.ValorText = opcao.Valor).Count()
                            countRespostas += qtdRespostasIgualLimiteInferior
                            ptrTabPergunta.Add({New PrettyXLSX.Cell(opcao.Valor, 1, bgColor, hAlignLeft),
                                                New PrettyXLSX.Cell(qtdRespostasIgualLimiteInferior.ToString, 1, bgColor, hAlignLeft)})
                        Next

                End Select

                ' Every counted block ends with a Total row and two blank rows, which separate it
                ' from the next block on the sheet.
                ptrTabPergunta.Add({New PrettyXLSX.Cell("Total", 1, bgColor, hAlignLeft), _
                                    New PrettyXLSX.Cell(CStr(countRespostas), 1, bgColor, hAlignLeft)})
                ptrTabPergunta.Add({New PrettyXLSX.Cell("", 1, bgColor, hAlignLeft)})
                ptrTabPergunta.Add({New PrettyXLSX.Cell("", 1, bgColor, hAlignLeft)})

                If perguntaDestaque.Contains(pergunta.ID) Then
                    ptrTabAllAlunos.AddRange(ptrTabPergunta)
                Else
                    ptrTabAllNaoAlunos.AddRange(ptrTabPergunta)
                End If

            Next

            For Each pergunta In allPerguntasAdd.Where(Function(x) x.TipoDeResposta = 0)

                Dim ptrTabPergunta As New List(Of PrettyXLSX.Cell())

                ptrTabPergunta.Add({New PrettyXLSX.Cell(pergunta.Texto, 2, font, hAlignLeft)})

                Dim allRespostas As New List(Of PerguntaComRespostas.Resposta)

                allRespostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(x) x.Alunos).SelectMany(Function(x) x.Respostas.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
                allRespostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(x) x.NaoAlunos).SelectMany(Function(x) x.Respostas.Try(pergunta.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())

                ' Each non-empty text becomes its own trimmed row prefixed with "» ". Empty or
                ' Nothing texts are skipped, and text blocks get no count or Total row.
                For Each itemResp In allRespostas
                    If Not String.IsNullOrEmpty(itemResp.ValorText) Then
                        ptrTabPergunta.Add({New PrettyXLSX.Cell("» " & itemResp.ValorText?.Trim, 2, bgColor, hAlignLeft)})
                    End If
                Next

                ptrTabPergunta.Add({New PrettyXLSX.Cell("", 1, bgColor, hAlignLeft)})
                ptrTabPergunta.Add({New PrettyXLSX.Cell("", 1, bgColor, hAlignLeft)})

                If perguntaDestaque.Contains(pergunta.ID) Then
                    ptrTabAllAlunos.AddRange(ptrTabPergunta)
                Else
                    ptrTabAllNaoAlunos.AddRange(ptrTabPergunta)
                End If
            Next
        End If

        ' Both evaluation sheets follow the first sheet in this order. They are empty when the
        ' session had no participant data.
        MyXlsx.AddSheet(ptrTabAllAlunos, "Avaliação alunos", defaultHeigh, 0)
        MyXlsx.AddSheet(ptrTabAllNaoAlunos, "Avaliação outros", defaultHeigh, 0)

        Return MyXlsx.AsByteArray()
    End Function
End Class
