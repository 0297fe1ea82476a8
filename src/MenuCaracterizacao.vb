' Builds a per-question summary of the questionnaire answers held in the user session's
' participant map, rebuilding it on load-time bus messages and on every resize. Populate picks the
' student and non-student question sets that have participants, then adds one row panel per
' question to FlowLayoutPanel1, with non-text questions first and text questions last. Each row's
' content comes from one of three helpers chosen by answer type: counts per defined option, counts
' per distinct value with an average, or the list of distinct written answers. Every Populate call
' clears the panel first, so repeated calls replace the rows rather than adding to them.
Imports InovarDiretorApi
Imports CalneVex.BusMsgs
Imports InovarMais.Core.Web
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Atividades
Imports PAAServices.Questionarios

Public Class MenuCaracterizacao
    Inherits UserControlBase
    Implements IHandle(Of BusMsgs.EstatisticaDataChanged)

    Public Sub Populate()
        ' When the session map is Nothing, nothing happens and any rows from an earlier call stay
        ' on screen, because the clear happens only inside this branch.
        If UserSession.Get.listaAtividadesParticipantesParaGraficos Is Nothing = False Then
            FlowLayoutPanel1.Controls.Clear()


            ' HeteroAval is true when any entry has at least one student. NaoAlunoAval is true
            ' when any entry has at least one non-student. Each flag decides whether that group's
            ' question set is loaded.
            Dim HeteroAval As Boolean = UserSession.Get.listaAtividadesParticipantesParaGraficos.Any(Function(x) x.Value.Alunos.Any)
            Dim NaoAlunoAval As Boolean = UserSession.Get.listaAtividadesParticipantesParaGraficos.Any(Function(x) x.Value.NaoAlunos.Any)

            Dim perguntas = New List(Of Pergunta)
            Dim ids As New List(Of String)()
            If HeteroAval Then
                Dim HeteroAvalPerguntas = AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get.AnoLetivo)
                perguntas.AddRange(HeteroAvalPerguntas)
                ' ids is taken before the non-student questions are appended, so it holds only the
                ' student-set IDs. The two label colours below rely on this to tell the two sets
                ' apart.
                ids = perguntas.Select(Function(x) x.ID).Distinct().ToList()
            End If
            If NaoAlunoAval Then
                perguntas.AddRange(AnalysisHelper.GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(UserSession.Get.AnoLetivo))
            End If

                ' Text questions are skipped here and rendered by the second loop, so they always
                ' appear below every option and numeric question.
                For Each q As Pergunta In perguntas.Where(Function(x) x.TipoDeResposta <> TipoDeResposta.Texto)
                    Dim flow As New FlowLayoutPanel With {.Height = 20, .Margin = New Padding(0, 5, 0, 0)}
                    flow.AutoSize = True
                    Dim Label2 As New Label
                    Label2.AutoSize = True
                    Label2.Text = q.Texto
                    Label2.Margin = New Padding(5, 2, 0, 0)

                    Label2.Font = New System.Drawing.Font("Tahoma", CType(8.25, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    If ids.Contains(q.ID) Then
                        Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
                    Else
                        Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(83, Byte), Integer))
                    End If
                    flow.Controls.Add(Label2)

                    ' Any other answer type gets only its question label and no answer controls.
                    Select Case q.TipoDeResposta
                        Case TipoDeResposta.Numerico
                            Me.TrataRespostasNumericas(q, flow)
                        Case TipoDeResposta.MultiplaEscolha, TipoDeResposta.UmaEscolha
                            Me.TrataRespostasOpcoes(q, flow)
                    End Select

                    Me.FlowLayoutPanel1.Controls.Add(flow)
                    ' The row is fixed to the control width minus 50 pixels. If its auto-sized
                    ' width was larger, the height becomes one 20-pixel line per width that fits.
                    ' For example, a natural width of 900 in a 500-wide control gives Ceiling(900
                    ' / 450) = 2, so the height is 40.
                    If flow.Width < Me.Width - 50 Then
                        flow.AutoSize = False
                        flow.Width = Me.Width - 50
                    Else
                        Dim x = Math.Ceiling((flow.Width / (Me.Width - 50)))
                        flow.AutoSize = False
                        flow.Width = Me.Width - 50
                        flow.Height = x * 20
                    End If
                Next

                For Each q In perguntas.Where(Function(x) x.TipoDeResposta = TipoDeResposta.Texto)
                    Dim flow As New FlowLayoutPanel With {.Height = 20, .Margin = New Padding(0, 5, 0, 0)}
                    flow.AutoSize = True
                    Dim Label2 As New Label
                    Label2.Text = q.Texto
                    Label2.Margin = New Padding(5, 2, 0, 0)
                    Label2.Font = New System.Drawing.Font("Tahoma", CType(8.25, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    If ids.Contains(q.ID) Then
                        Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(153, Byte), Integer))
                    Else
                        Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(83, Byte), Integer))
                    End If

                    ' Unlike the first loop, the question label is not auto-sized. It is given the
                    ' full available width and a single 20-pixel line.
                    Label2.Width = Me.Width - 50
                    Label2.Height = 20
                    flow.Controls.Add(Label2)

                    TrataRespostasTexto(q, flow)

                    Me.FlowLayoutPanel1.Controls.Add(flow)
                    If flow.Width < Me.Width - 50 Then
                        flow.AutoSize = False
                        flow.Width = Me.Width - 50
                    Else
                        ' Uses the same line-count sizing as the first loop, so a 900-wide row in
                        ' a 500-wide control ends up 40 high.
                        Dim x = Math.Ceiling((flow.Width / (Me.Width - 50)))
                        flow.AutoSize = False
                        flow.Width = Me.Width - 50
                        flow.Height = x * 20
                    End If
                Next
        End If
    End Sub

    ''' <summary>
    ''' Collects every answer from both groups and shows each distinct text once, with no count.
    ''' Newline pairs become spaces, stray line feeds are removed and emoji are stripped, so each
    ''' answer stays on one label.
    ''' </summary>
    Private Sub TrataRespostasTexto(ByVal q As Pergunta, ByVal flow As FlowLayoutPanel)

        Dim respostas = New List(Of PerguntaComRespostas.Resposta)
        respostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(y) y.Alunos).SelectMany(Function(t) t.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
        respostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(y) y.NaoAlunos).SelectMany(Function(t) t.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())

        Dim dist = respostas.Select(Function(x) x.ValorText).Distinct()
        For Each ro As String In dist
            Dim lb3 As New Label
            lb3.AutoSize = True
            lb3.Text = "» " & ro.Replace(Environment.NewLine, " ").Replace(Chr(10), "").RemoveEmoji()
            lb3.Margin = New Padding(10, 3, 0, 2)
            lb3.Font = New System.Drawing.Font("Tahoma", CType(8.25, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            flow.Controls.Add(lb3)
        Next

    End Sub

    ''' <summary>
    ''' Students contribute at most their first answer to this question, while non-students
    ''' contribute all of theirs. Each distinct text gets a label and a count box, followed by an
    ''' average of the numeric values.
    ''' </summary>
    Private Sub TrataRespostasNumericas(ByVal q As Pergunta, ByVal flow As FlowLayoutPanel)
        Dim respostas = New List(Of PerguntaComRespostas.Resposta)
        If UserSession.Get.listaAtividadesParticipantesParaGraficos.Any Then
            respostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(y) y.Alunos).Select(Function(t) t.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta)).FirstOrDefault()).ToList())
            ' FirstOrDefault yields Nothing for students whose answer list is empty. Those entries
            ' are removed so that ValorText can be read safely below.
            respostas.RemoveAll(Function(x) x Is Nothing)
        End If
        If UserSession.Get.listaAtividadesParticipantesParaGraficos.Any Then
            respostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(y) y.NaoAlunos).SelectMany(Function(t) t.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
        End If


        If respostas.Any Then

            ' Rows are distinct by text, matching the count below, which also matches on text alone.
            Dim dist = From v In respostas.Select(Function(x) x.ValorText).Distinct()
                       Select New With {.ValorText = v}

            Dim valores = 0
            Dim multiplos = 0
            For Each z In dist
                Dim lb3 As New Label
                lb3.AutoSize = True
                lb3.Text = z.ValorText
                lb3.Margin = New Padding(5, 3, 0, 2)
                lb3.Font = New System.Drawing.Font("Tahoma", CType(8.25, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                flow.Controls.Add(lb3)

                ' Counts every collected answer whose text equals this row's text, so the boxes
                ' across all rows add up to the total number of answers.
                Dim count = (From x In respostas Where x.ValorText = z.ValorText).Count

                ' Only texts that IsNumeric accepts feed the average. Other texts still get a row
                ' and a count, but they are left out of both totals.
                If IsNumeric(z.ValorText) Then
                    valores += count
                    multiplos += (count * CType(z.ValorText, Integer))
                End If

                Dim tb As New TextBox
                tb.Width = 30
                tb.Text = count
                tb.TextAlign = HorizontalAlignment.Center
                flow.Controls.Add(tb)
            Next

            ' The check prevents division by zero, so the average label appears only when at least
            ' one answer was numeric. For example, answers 3, 3 and 5 give valores 3 and multiplos
            ' 11, shown as "Média 3.67".
            If valores > 0 Then
                Dim lb4 As New Label
                lb4.AutoSize = True
                lb4.Text = "Média " & Math.Round(multiplos / valores, 2, MidpointRounding.AwayFromZero)
                lb4.Margin = New Padding(25, 3, 0, 2)
                lb4.Font = New System.Drawing.Font("Tahoma", CType(8.25, Single), System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                flow.Controls.Add(lb4)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows one label and count box per defined option, in the option list's order. Options nobody
    ''' picked show 0, and answers matching no option's Valor are not shown anywhere.
    ''' </summary>
    Private Sub TrataRespostasOpcoes(ByVal q As Pergunta, ByVal flow As FlowLayoutPanel)
        Dim respostas = New List(Of PerguntaComRespostas.Resposta)
        ' Both groups add every answer they gave to this question.
        respostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(y) y.Alunos).SelectMany(Function(t) t.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
        respostas.AddRange(UserSession.Get.listaAtividadesParticipantesParaGraficos.Select(Function(x) x.Value).SelectMany(Function(y) y.NaoAlunos).SelectMany(Function(t) t.Respostas.Try(q.ID, New List(Of PerguntaComRespostas.Resposta))).ToList())
        respostas.RemoveAll(Function(x) x Is Nothing)


        For Each o In q.OpcoesDeResposta
            Dim lb3 As New Label
            lb3.AutoSize = True
            lb3.Text = o.Valor
            lb3.Margin = New Padding(5, 3, 0, 2)
            lb3.Font = New System.Drawing.Font("Tahoma", CType(8.25, Single), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            flow.Controls.Add(lb3)
            Dim tb As New TextBox
            tb.Width = 30
            ' The match is an exact string comparison of the answer text with the option value.
            ' Because every answer is kept, each option a participant selected in a
            ' multiple-choice question counts once.
            tb.Text = (From x In respostas Where x.ValorText = o.Valor).Count
            tb.TextAlign = HorizontalAlignment.Center
            flow.Controls.Add(tb)
        Next


    End Sub

    ''' <summary>
    ''' The bus handler identity is the session id, which links this control's registration to the
    ''' user session.
    ''' </summary>
    Public ReadOnly Property Identity As String Implements InovarMais.Core.Bus.IHandle(Of BusMsgs.EstatisticaDataChanged).Identity
        Get
            Return Me.SessionId
        End Get
    End Property

    ''' <summary>
    ''' Each EstatisticaDataChanged message triggers a full rebuild from the current session data.
    ''' </summary>
    Public Sub React(ByVal message As BusMsgs.EstatisticaDataChanged) Implements InovarMais.Core.Bus.IHandle(Of BusMsgs.EstatisticaDataChanged).React
        Me.Populate()
    End Sub

    Private Sub MenuCaracterizacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Registration happens only when the control loads.
        Bus.Register(Of BusMsgs.EstatisticaDataChanged)(Me)

    End Sub

    Private Sub DG_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize

        ' Row widths and heights are derived from the control's width, so every resize rebuilds
        ' all rows from scratch.
        Me.Populate()

    End Sub
End Class
