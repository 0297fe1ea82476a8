' A form that lets the current user fill in an activity's questionnaire and save the answers.
' PopulateForm must run first: it loads the questionnaire and the user's saved evaluation into
' avaliacao, then builds one answer control per question inside pnlWrap. Questions that depend on
' another question's answer start hidden and are registered in mySubPerguntas. Combo and
' checkbox-list controls call back into ActOnResponseChange to show or hide them. On the button
' click, enabled controls are checked for invalid answers, then the answers are copied into
' avaliacao, saved, the form closes and Gravou is raised.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI
Imports InovarMais.Core.Web
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Questionarios
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores

Public Class JPreencheQuestionarioResposta

    Inherits FormBase

    Public Event Gravou()
    ''' <summary>
    ''' Stays Nothing until PopulateForm assigns it, so GetControl and GetPerguntas depend on that
    ''' call having happened.
    ''' </summary>
    Dim avaliacao As AvaliacaoParticipanteNaoAluno
    ''' <summary>
    ''' Id names the controlling question, Resposta the answer that reveals the dependent question,
    ''' and ctrl the control to show or hide.
    ''' </summary>
    Dim mySubPerguntas As New List(Of JPreencherQuestionario.SubPergunta)

    Public Sub PopulateForm(ByVal atividade As PAAServices.Atividades.Atividade)
        ' Obter questionário
        Dim qs As List(Of Questionario) = QuestionarioService.Get(atividade.AnoLetivo)
        ' First throws if no questionnaire returned for that school year has this ID.
        Dim questionario As Questionario = qs.First(Function(x) x.ID = HeteroAvaliacaoNaoAlunos.ID)
        Me.Text = questionario.Nome
        avaliacao = AvaliacaoParticipanteNaoAlunoService.Get(UserSession.Get.IDUtilizador, atividade.Id)

        avaliacao.IdQuestionario = questionario.ID
        avaliacao.AnoLetivo = atividade.AnoLetivo
        ' Mapear as respostas do questionário já existente

        For Each itemExistente In atividade.Questionario
            ' Answers stored on the activity overwrite those loaded from the service, but only for
            ' keys matching a question's IDAssociacao; other keys are dropped.
            Dim pergunta = questionario.Perguntas.Find(Function(X) X.IDAssociacao = itemExistente.Key)
            If Not pergunta Is Nothing Then
                avaliacao.Respostas(pergunta.IDAssociacao) = itemExistente.Value
            End If
        Next

        ' Lista de pares com a Pergunta e o controlo associado
        For Each pergunta In questionario.GetPerguntasOrdenadas

            ' Replaced with an empty list so each control receives a non-null options list.
            If pergunta.OpcoesDeResposta Is Nothing Then
                pergunta.OpcoesDeResposta = New List(Of OpcaoResposta)
            End If
            Dim control = GetControl(pergunta)

            control.Width = pnlWrap.Width - 18
            pnlWrap.Controls.Add(control)
            control.Margin = New Gizmox.WebGUI.Forms.Padding(0, 2, 10, 0)

            ' A question with both link fields set is conditional and starts hidden until
            ' ActOnResponseChange reveals it.
            If Not String.IsNullOrEmpty(pergunta.IDLigacaoPergunta) AndAlso
                Not String.IsNullOrEmpty(pergunta.LigacaoRepostaPergunta) Then
                Me.mySubPerguntas.Add(New JPreencherQuestionario.SubPergunta() With {
                    .Id = pergunta.IDLigacaoPergunta, .Resposta = pergunta.LigacaoRepostaPergunta, .ctrl = control})
                control.Visible = False
            End If

        Next

    End Sub
    Private Function GetControl(p As Pergunta) As Control
        ' Stored answers are looked up by IDAssociacao, or by ID when it is empty; Try falls back
        ' to an empty list when there is no saved answer.
        Dim idAssociacao = If(p.IDAssociacao <> "", p.IDAssociacao, p.ID)
        Dim idPerfil = UserSession.Get.currentProfile.ID

        ' ID checks come before answer-type checks, so a Turmas question of Combo type still gets
        ' a Flow. Only Combo and the default ListCheckBoxs receive the callback, so only they can
        ' toggle sub-questions.
        If p.ID.IsIn(AutoAvaliacao.Alunos, AutoAvaliacao.Dinamizadores) Then
            Dim x = New ListCheckBoxsWithSearch
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)))
            Return x
        ElseIf p.ID.IsIn(AutoAvaliacao.AnosDeEscolaridade) Then
            Dim x = New FlowCheckBox
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)))
            Return x
        ElseIf p.ID.IsIn(AutoAvaliacao.Turmas) Then
            Dim x = New Flow
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)))
            Return x
        ElseIf p.TipoDeResposta = TipoDeResposta.SimIntervaloTexto Then
            Dim x = New StringTextBox
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)))
            Return x
        ElseIf p.TipoDeResposta = TipoDeResposta.Combo Then
            Dim x = New Combo
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)), AddressOf Me.ActOnResponseChange)
            Return x
        ElseIf p.TipoDeResposta = TipoDeResposta.Numero Then
            Dim x = New IntTextBox
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)))
            Return x
        Else
            Dim x = New ListCheckBoxs
            x.PopulateForm(p, avaliacao.Respostas.Try(idAssociacao, New List(Of PerguntaComRespostas.Resposta)), AddressOf Me.ActOnResponseChange)
            ' Users with the Aprovador profile get this control explicitly enabled.
            If idPerfil = Perfil.Aprovador.ID Then

                x.Enabled = True

            End If
            Return x
        End If
    End Function
    ''' <summary>
    ''' Hides every dependent of the question, then shows only those matching the new answer. With
    ''' dependents for "Sim" and "Não", choosing "Não" first hides both and then shows the "Não"
    ''' one.
    ''' </summary>
    Private Sub ActOnResponseChange(ByVal idPergunta As String, ByVal resposta As String)

        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta).ForEach(Sub(x) x.ctrl.Visible = False)
        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta AndAlso x.Resposta = resposta).ForEach(Sub(x) x.ctrl.Visible = True)

    End Sub

    ''' <summary>
    ''' Multi-select variant: a dependent becomes visible if its trigger answer is any of the
    ''' selected values.
    ''' </summary>
    Private Sub ActOnResponseChange(ByVal idPergunta As String, ByVal respostas As List(Of String))

        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta).ForEach(Sub(x) x.ctrl.Visible = False)
        mySubPerguntas.FindAll(Function(x) x.Id = idPergunta AndAlso respostas.Contains(x.Resposta)).ForEach(Sub(x) x.ctrl.Visible = True)

    End Sub

    Private Sub BtnAprovar_Click(sender As Object, e As EventArgs) Handles BtnAvaliar.Click

        ' Any invalid answer blocks saving and lists the offending questions.
        Dim erros = GetErrosPerguntasExtra()

        If erros.Count > 0 Then
            MyMsg.W("Os seguintes campos são de preenchimento obrigatório: " & vbCrLf &
                    String.Join(vbCrLf, erros))
            Exit Sub
        End If

        AvaliarAtividade()
    End Sub

    Private Sub AvaliarAtividade()
        ' Obtém as respostas ao questionário.
        avaliacao.Respostas = GetPerguntas()
        ' Guarda na BD
        AvaliacaoParticipanteNaoAlunoService.Save(avaliacao)
        ' The form is closed and disposed before Gravou is raised, so handlers run after disposal.
        Me.Close()
        Me.Dispose()
        RaiseEvent Gravou()
    End Sub

    Private Function GetPerguntas() As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
        ' Read-only, invalid and empty answers are skipped, so avaliacao.Respostas keeps its
        ' earlier value for those keys. Hidden controls are not skipped.
        For Each ctrl As Control In pnlWrap.Controls
            Dim p As EuSouUmaPergunta = TryCast(ctrl, EuSouUmaPergunta)
            If p Is Nothing Then
                Continue For
            End If
            If p.SouSoDeLeitura Then
                Continue For
            End If
            If p.RespostaInvalida Then
                Continue For
            End If
            If p.RespostaNula Then
                Continue For
            End If
            Dim question As PerguntaComRespostas = p.Reposta
            ' Answers are keyed by the Pergunta value reported by the control itself.
            avaliacao.Respostas.Item(question.Pergunta) = question.Respostas
        Next

        Return avaliacao.Respostas
    End Function
    Private Function GetErrosPerguntasExtra() As List(Of String)
        Dim r As New List(Of String)
        For Each ctrl As Control In pnlWrap.Controls
            Dim p = TryCast(ctrl, EuSouUmaPergunta)
            If p Is Nothing Then
                Continue For
            End If
            ' Disabled controls are not validated; invalid enabled ones are reported by their
            ' Pergunta text.
            If Not ctrl.Enabled Then
                Continue For
            End If
            If p.RespostaInvalida Then
                r.Add(p.Pergunta)
            End If
        Next
        Return r
    End Function
End Class
