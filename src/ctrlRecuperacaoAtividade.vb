' A control that copies an existing activity into a chosen school year. Populate stores the
' activity, its index and the year, fills the proposer combo and adds a DataListToRecover showing
' the activity's date answers. The save click then reuses that same activity object: it resets its
' identity and history, clears the student and class answers, drops answers the year's
' questionnaire lacks, and remaps the structure by name. It then saves the activity, records the
' old and new ids as a plurianual entry, and raises AtividadeRecuperada. Populate must run before
' the click, which reads the fields it sets.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Extensions.DataTables
Imports PAAServices.Questionarios

Public Class ctrlRecuperacaoAtividade
    ''' <summary>
    ''' Carries the index given to Populate, so the host can tell which item was recovered.
    ''' </summary>
    Public Event AtividadeRecuperada(index As Integer)

    Private atv As PAAServices.Atividades.Atividade
    Private index As Integer
    Private anoLetivo As Integer
    ''' <summary>
    ''' Each call adds another DataListToRecover to PAData without removing earlier ones.
    ''' </summary>
    Public Sub Populate(ByVal atv As PAAServices.Atividades.Atividade, ByVal i As Integer, ByVal anoLetivo As Integer)
        Me.atv = atv
        Me.index = i
        Me.anoLetivo = anoLetivo

        Dim dtSourceDinamizadores As New DataTable : dtSourceDinamizadores.SetStructure

        ' Rows are added as ID, Valor pairs, bound below with Key as the value and Value as the
        ' shown text.
        For Each item In Utils.GetDinamizadores()
            dtSourceDinamizadores.Rows.Add(item.ID, item.Valor)
        Next
        cmbProponentes.SetDataSource(dtSourceDinamizadores, "Key", "Value")
        cmbProponentes.SelectedValue = atv.IDUtilizador

        Dim perguntas = PAAServices.Questionarios.QuestionarioService.QuestionarioDefault()
        ' Uses the default questionnaire, not the year's. First throws when no questionnaire has
        ' Proposta.ID.
        Dim pergunta = (From x In perguntas Where x.ID = PAAServices.Questionarios.Proposta.ID).First().Perguntas.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.Datas)

        Dim dt = New DataListToRecover() With {.Dock = DockStyle.Bottom, .Margin = New Padding(0, 10, 0, 0)}
        ' Falls back to an empty list when the activity has no date answers.
        dt.PopulateForm(pergunta, atv.Questionario.Try(PAAServices.Questionarios.Proposta.Datas, New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)))
        PAData.Controls.Add(dt)
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        'Preenchimento de dados para efeito de historico
        Dim pr = New PAAServices.PlanosAnuais.PropostaPlurianualRecuperada
        ' Read before Id is set to 0 below, since afterwards only pr keeps the origin id.
        pr.IdAtividadeOrigem = Me.atv.Id

        'Preparação dos dados da atividade
        Dim pa = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(Me.anoLetivo)

        Me.atv.Id = 0
        Me.atv.IDUtilizador = cmbProponentes.SelectedValue
        Me.atv.NomeUtilizador = cmbProponentes.GetItemText(cmbProponentes.SelectedItem)

        Me.atv.AnoLetivo = Me.anoLetivo
        ' Assumes a plan exists for the year; a Nothing result fails here.
        Me.atv.IDPlanoAnual = pa.Id


        Me.atv.Questionario(PAAServices.Questionarios.Proposta.Alunos) = New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)
        Me.atv.Questionario(PAAServices.Questionarios.Proposta.Turmas) = New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)
        Me.atv.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Ativada
        Me.atv.ListaHistorico = New List(Of PAAServices.Atividades.RegistoHistorico)
        Me.atv.Numero = 0

        'Retirar perguntas que não existem nesta versão
        Dim newQuestions = PAAServices.Questionarios.QuestionarioService.Get(Me.anoLetivo)
        Dim perguntas = newQuestions.Find(Function(x) x.ID = PAAServices.Questionarios.Proposta.ID).Perguntas.[Select](Function(x) x.ID)

        ' If the activity answered A, B and C but the year's proposal only has A and C, B is
        ' removed. ToList snapshots the keys before any removal.
        Dim result = Me.atv.Questionario.Keys.Except(perguntas).ToList()
        result.ForEach(Sub(x) Me.atv.Questionario.Remove(x))

        'assegurar as estruturas
        Dim respEst = Me.atv.Questionario.Try(PAAServices.Questionarios.Proposta.Estrutura, New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)).FirstOrDefault()
        ' When no structure of that year has the same name, the old answer is left unchanged.
        Dim est = If(respEst Is Nothing, Nothing, PAAServices.Estruturas.EstruturaService.Get(Me.anoLetivo).Find(Function(x) x.Nome = respEst.ValorText))
        If est IsNot Nothing Then
            Me.atv.Questionario(PAAServices.Questionarios.Proposta.Estrutura) = {New PAAServices.Questionarios.PerguntaComRespostas.Resposta With {.ID = CStr(est.Id), .ValorText = est.Nome}}.ToList()
        End If

        Dim dtlDinamiztores As DataListToRecover = Nothing
        ' This keeps the last DataListToRecover in PAData, and Populate adds one per call.
        For Each item As Control In PAData.Controls
            dtlDinamiztores = TryCast(item, DataListToRecover)
        Next
        If dtlDinamiztores IsNot Nothing Then
            ' Without a list, the earlier date answers remain.
            Me.atv.Questionario(PAAServices.Questionarios.Proposta.Datas) = dtlDinamiztores.Reposta().Respostas
        End If

        Me.atv = PAAServices.Atividades.AtividadeService.Save(Me.atv)

        ' Uses the Id from the saved activity returned by Save.
        pr.IdAtividadeNew = Me.atv.Id
        PAAServices.PlanosAnuais.PlanoAnualService.AddPlurianual(Me.anoLetivo, pr)

        RaiseEvent AtividadeRecuperada(Me.index)
    End Sub

End Class
