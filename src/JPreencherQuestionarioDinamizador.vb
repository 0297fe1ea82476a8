' Builds the evaluation form for one activity, pre-fills it with saved answers and saves the
' edited answers. PopulateForm picks the questionnaire whose ID is AutoAvaliacao.ID and loads the
' current user's evaluation for the activity. It then adds one answer control per ordered question
' to pnlWrap and hides each dependent question. ActOnResponseChange shows or hides those dependent
' questions as parent answers change. The evaluate button checks visible, enabled controls, then
' collects the answers, saves them, closes the form and raises Submeteu. avaliacao and
' mySubPerguntas are set only by PopulateForm, so it must run before any other method.
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Web
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.PlanosAnuais
Imports PAAServices.Questionarios
Imports PAAServices.Relatorios
Imports PAAServices.Utilizadores

Public Class JPreencherQuestionarioDinamizador
    Inherits FormBase

    Public Event Submeteu()
    Private txt As Gizmox.WebGUI.Forms.Control

    Private avaliacao As AvaliacaoDinamizador


    ''' <summary>
    ''' Each entry ties a hidden control to a parent question ID and the answer that reveals it;
    ''' both ActOnResponseChange overloads read it.
    ''' </summary>
    Private mySubPerguntas As New List(Of JPreencherQuestionario.SubPergunta)
    Public Sub PopulateForm(atividade As Atividades.Atividade)

        Dim questionarios = QuestionarioService.Get(atividade.AnoLetivo)
        ' First throws when no questionnaire for the school year has ID AutoAvaliacao.ID, so the
        ' form cannot be populated without it.
        Dim McqR = questionarios.First(Function(x) x.ID = AutoAvaliacao.ID)
        Text = McqR.Nome


        ' The saved evaluation is looked up by current user and activity; its questionnaire ID and
        ' year are then overwritten with the ones in use here.
        avaliacao = AvaliacaoDinamizadorService.Get(UserSession.Get().IDUtilizador, atividade.Id)
        avaliacao.IdQuestionario = McqR.ID
        avaliacao.AnoLetivo = atividade.AnoLetivo

        ' Activity answers are copied only for keys that match a question's IDAssociacao,
        ' replacing any saved answer under that key; for example, a key "Q7" with no question
        ' whose IDAssociacao is "Q7" is dropped.
        For Each kv1 In atividade.Questionario
            Dim kv = kv1
            Dim firstOrDefault = McqR.Perguntas.Find(Function(X) X.IDAssociacao = kv.Key)
            If firstOrDefault IsNot Nothing Then
                avaliacao.Respostas(firstOrDefault.IDAssociacao) = kv.Value
            End If
        Next


        txt = New Gizmox.WebGUI.Forms.TextBox() With {.Width = 600, .ReadOnly = True, .BorderStyle = BorderStyle.None}
        txt.Text = " "
        txt.CustomTemplate = "already_styled"

        pnlWrap.Controls.Add(txt)
        txt.Dock = DockStyle.Top

        ' McqR was chosen by this same ID, so this branch runs whenever the First call above
        ' succeeds.
        If McqR.ID = AutoAvaliacao.ID Then

            ' Option lists are replaced only on active questions, each with its own source chosen
            ' by question ID.
            McqR.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.CalendarizacaoDaAtividade).ToList().ForEach(Sub(x) x.OpcoesDeResposta = Utils.Periodos(atividade.AnoLetivo))

            McqR.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.ObjetivosDoProjetoEducativo).ToList.ForEach(Sub(x) x.OpcoesDeResposta = (From obj In PlanoAnualService.Get(atividade.IDPlanoAnual).Objetivos Select New OpcaoResposta() With {.ID = obj.Sigla, .Valor = obj.Descricao}).ToList())
            McqR.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.AnosDeEscolaridade).ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAnosComoResposta())
            McqR.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Turmas).ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetTurmasComoResposta().ToList())
            McqR.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Alunos).ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetAlunos())
            McqR.Perguntas.Where(Function(x) x.Ativo AndAlso x.ID = AutoAvaliacao.Dinamizadores).ToList.ForEach(Sub(x) x.OpcoesDeResposta = Utils.GetDinamizadores())
        End If

        ' A question with no options gets an empty list before its control is built.
        For Each p In McqR.GetPerguntasOrdenadas()
            If p.OpcoesDeResposta Is Nothing Then
                p.OpcoesDeResposta = New List(Of OpcaoResposta)
            End If

            Dim f As Gizmox.WebGUI.Forms.Control = GetControl(p)
            pnlWrap.Controls.Add(f)
            f.Margin = New Padding(0, 2, 0, 0)

            ' A question needs both a parent ID and a trigger answer to count as dependent; it
            ' starts hidden until ActOnResponseChange reveals it.
            If Not String.IsNullOrEmpty(p.IDLigacaoPergunta) AndAlso Not String.IsNullOrEmpty(p.LigacaoRepostaPergunta) Then
                mySubPerguntas.Add(New JPreencherQuestionario.SubPergunta() With {.Id = p.IDLigacaoPergunta, .Resposta = p.LigacaoRepostaPergunta, .ctrl = f})
                f.Visible = False
            End If
        Next
    End Sub
    Private Function GetControl(p As PAAServices.Questionarios.Pergunta) As Gizmox.WebGUI.Forms.Control
        ' Answers are looked up by IDAssociacao when it is non-empty, else by ID, matching the
        ' keys written while copying activity answers.
        Dim idkey = If(p.IDAssociacao <> "", p.IDAssociacao, p.ID)
        Dim idPerfil = UserSession.Get().currentProfile.ID

        ' The fixed question IDs are checked before TipoDeResposta, so they override the answer
        ' type; any type other than String, Combo or Int falls through to ListCheckBoxs.
        If (p.ID.IsIn({AutoAvaliacao.Alunos, AutoAvaliacao.Dinamizadores})) Then
            Dim chk As New ListCheckBoxsWithSearch() With {.Width = pnlWrap.Width - 18}
            chk.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)))
            Return chk
        End If

        If (p.ID.IsIn({AutoAvaliacao.AnosDeEscolaridade})) Then
            Dim chk As New FlowCheckBox() With {.Width = pnlWrap.Width - 18}
            chk.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)))
            Return chk
        End If

        If (p.ID.IsIn({AutoAvaliacao.Turmas})) Then
            Dim chk As New Flow() With {.Width = pnlWrap.Width - 18}
            chk.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)))
            Return chk
        End If

        If p.TipoDeResposta = PAAServices.Questionarios.TipoDeResposta.[String] Then
            Dim stringT As New StringTextBox() With {.Width = pnlWrap.Width - 18}
            stringT.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)))
            Return stringT
        End If

        If p.TipoDeResposta = PAAServices.Questionarios.TipoDeResposta.Combo Then
            Dim combo As New Combo() With {.Width = pnlWrap.Width - 18}
            ' Combo and ListCheckBoxs are the only controls given ActOnResponseChange, so only
            ' their answers can reveal dependent questions.
            combo.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)), AddressOf ActOnResponseChange)
            Return combo
        End If

        If p.TipoDeResposta = PAAServices.Questionarios.TipoDeResposta.[Int] Then
            Dim numeric As New IntTextBox() With {.Width = pnlWrap.Width - 18}
            numeric.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)))
            Return numeric
        Else
            Dim flow = New ListCheckBoxs()
            flow.Width = pnlWrap.Width - 18
            flow.PopulateForm(p, avaliacao.Respostas.Try(idkey, New List(Of PerguntaComRespostas.Resposta)), AddressOf ActOnResponseChange)
            ' The Aprovador profile gets this list control enabled.
            If idPerfil = Perfil.Aprovador.ID Then
                flow.Enabled = True
            End If
            Return flow
        End If
    End Function
    ''' <summary>
    ''' All dependents of the question are hidden first, then those whose trigger equals the new
    ''' answer are shown; changing an answer from "Sim" to "Não" hides children tied to "Sim" and
    ''' shows those tied to "Não".
    ''' </summary>
    Private Sub ActOnResponseChange(idPergunta As String, resposta As String)
        Dim hidethem = mySubPerguntas.FindAll(Function(x) x.Id = idPergunta)
        hidethem.ForEach(Sub(x) x.ctrl.Visible = False)
        Dim showthem = mySubPerguntas.FindAll(Function(x) x.Id = idPergunta AndAlso x.Resposta = resposta)
        showthem.ForEach(Sub(x) x.ctrl.Visible = True)
    End Sub
    ''' <summary>
    ''' Multi-answer variant: a dependent is shown when any selected answer equals its trigger.
    ''' </summary>
    Private Sub ActOnResponseChange(idPergunta As String, respostas As List(Of String))
        Dim hidethem = mySubPerguntas.FindAll(Function(x) x.Id = idPergunta)
        hidethem.ForEach(Sub(x) x.ctrl.Visible = False)
        Dim showthem = mySubPerguntas.FindAll(Function(x) x.Id = idPergunta AndAlso respostas.Contains(x.Resposta))
        showthem.ForEach(Sub(x) x.ctrl.Visible = True)
    End Sub
    Private Sub BtnAprovar_Click(sender As Object, e As EventArgs) Handles BtnAvaliar.Click


        ' Only visible, enabled controls are validated, so hidden dependent questions never block
        ' saving.
        Dim erros = GetErrosPerguntasExtra()
        If erros.Count > 0 Then

            MyMsg.W("Os seguintes campos são de preenchimento obrigatório ou a resposta é inválida (por exemplo, por conter caracteres, formatações ou símbolos  não representáveis): " & vbNewLine & String.Join(vbNewLine, erros))
            Return
        End If
        AvaliarAtividade()


    End Sub
    ''' <summary>
    ''' The answers are saved before the form is closed and disposed, and Submeteu is raised last,
    ''' after the form is gone.
    ''' </summary>
    Private Sub AvaliarAtividade()
        avaliacao.Respostas = GetPerguntas()
        AvaliacaoDinamizadorService.Save(avaliacao)
        Me.Close()
        Me.Dispose()
        RaiseEvent Submeteu()
    End Sub
    ''' <summary>
    ''' Answers merge into the existing avaliacao.Respostas, so keys from read-only, invalid or null
    ''' controls keep their earlier values; hidden controls are not skipped here.
    ''' </summary>
    Private Function GetPerguntas() As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))

        For Each o In pnlWrap.Controls
            Dim r = TryCast(o, EuSouUmaPergunta)
            If r Is Nothing Then Continue For
            If r.SouSoDeLeitura() OrElse r.RespostaInvalida() OrElse r.RespostaNula() Then Continue For

            Dim pr = r.Reposta()
            ' The key comes from the control's own Reposta result rather than from idkey.
            avaliacao.Respostas(pr.Pergunta) = pr.Respostas
        Next
        Return avaliacao.Respostas
    End Function
    ''' <summary>
    ''' Returns the Pergunta text of each visible, enabled control with an invalid answer, for the
    ''' warning message.
    ''' </summary>
    Private Function GetErrosPerguntasExtra() As List(Of String)

        Dim l As New List(Of String)
        For Each o As Control In pnlWrap.Controls
            Dim r = TryCast(o, EuSouUmaPergunta)
            If r Is Nothing Then Continue For
            If Not o.Enabled OrElse Not o.Visible Then Continue For
            If Not r.RespostaInvalida() Then Continue For

            l.Add(r.Pergunta())
        Next
        Return l
    End Function
End Class
