' Provides a form for creating or editing a publication chart. A Populate overload loads either a
' new GraficoPublicacoes or an existing one into the controls. Picking a questionnaire fills both
' series combos with that questionnaire's questions. Save validates through BadData, copies the
' controls back into the chart, and persists it. Save and remove both close the form and publish a
' RefreshGraficos message so chart lists reload.
Imports PAAServices.GraficosPublicacoes

Public Class JAddGraficoPublicacoes

    Private graf As GraficoPublicacoes

    ''' <summary>
    ''' Create mode: starts from an empty chart, and the remove button is hidden because nothing is
    ''' stored yet.
    ''' </summary>
    Public Sub Populate()

        graf = New GraficoPublicacoes

        btRemover.Visible = False

        PreencheQuestionario()

    End Sub

    ''' <summary>
    ''' Edit mode: the questionnaire must be selected before Opcao1/Opcao2, because that selection
    ''' fires the handler that fills the series combos those values must match.
    ''' </summary>
    Public Sub Populate(g As GraficoPublicacoes)
        graf = g

        PreencheQuestionario()

        cmbQuestionario.SelectedValue = g.QuestionarioId

        txtTitulo.Text = g.Titulo

        Select Case g.Tamanho
            Case TamanhoGrafico.Medio
                rbtMedio.Checked = True
            Case TamanhoGrafico.Grande
                rbtGrande.Checked = True
            Case TamanhoGrafico.Pequeno
                rbtPequeno.Checked = True
        End Select
        Select Case g.Tipologia
            Case TipoGrafico.Barras
                rbtBarrasPerc.Checked = True
            Case TipoGrafico.BarrasAbs
                rbtBarrasAbs.Checked = True
            Case TipoGrafico.Circular
                rbtCircular.Checked = True
        End Select

        ' Radio buttons left unchecked here keep their designer defaults when the chart holds a
        ' size or type not covered above.
        cmb1Serie.SelectedValue = g.Opcao1
        cmb2Serie.SelectedValue = g.Opcao2
    End Sub

    ''' <summary>
    ''' Row "0" is the placeholder that cmbQuestionarioSelected and BadData treat as no selection;
    ''' the handler is attached after binding, so binding itself does not trigger a prefill.
    ''' </summary>
    Private Sub PreencheQuestionario()
        Dim t As New DataTable
        t.SetStructure(Of String, String)()
        t.Rows.Add("0", "<Selecione um questionário>")
        t.Rows.Add(PAAServices.Questionarios.Proposta.ID, PAAServices.Questionarios.Proposta.Nome)
        t.Rows.Add(PAAServices.Questionarios.AutoAvaliacao.ID, PAAServices.Questionarios.AutoAvaliacao.Nome)
        t.Rows.Add(PAAServices.Questionarios.HeteroAvaliacao.ID, PAAServices.Questionarios.HeteroAvaliacao.Nome)
        t.Rows.Add(PAAServices.Questionarios.HeteroAvaliacaoNaoAlunos.ID, PAAServices.Questionarios.HeteroAvaliacaoNaoAlunos.Nome)
        cmbQuestionario.SetDataSource(t, "Key", "Value")

        AddHandler cmbQuestionario.SelectedValueChanged, Sub() cmbQuestionarioSelected()
    End Sub

    ''' <summary>
    ''' Ignores both a missing selection and the "0" placeholder, leaving the series combos
    ''' unchanged.
    ''' </summary>
    Private Sub cmbQuestionarioSelected()
        If cmbQuestionario.SelectedValue Is Nothing OrElse cmbQuestionario.SelectedValue = "0" Then
            Exit Sub
        End If

        PrePreenchimento(cmbQuestionario.SelectedValue)
    End Sub

    ''' <summary>
    ''' An unmatched id leaves l empty, so the combos get only the "&lt;Escolha&gt;" row whose empty
    ''' key BadData rejects for the first series.
    ''' </summary>
    Private Sub PrePreenchimento(idQuestionary As String)
        Dim t As New DataTable
        t.SetStructure(Of String, String)()
        t.Rows.Add("", "<Escolha>")
        Dim l As New List(Of PAAServices.Questionarios.Pergunta)
        Select Case idQuestionary
            Case PAAServices.Questionarios.Proposta.ID
                l = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionary(UserSession.Get().AnoLetivo)
            Case PAAServices.Questionarios.AutoAvaliacao.ID
                l = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryAutoAval(UserSession.Get().AnoLetivo)
            Case PAAServices.Questionarios.HeteroAvaliacao.ID
                l = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get().AnoLetivo)
            Case PAAServices.Questionarios.HeteroAvaliacaoNaoAlunos.ID
                l = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(UserSession.Get().AnoLetivo)
        End Select

        Dim abreviations = PAAServices.Questionarios.AbreviaturasQuestionarioServices.HashAbreviaturas()
        For Each p In l
            Dim p_id = p.ID
            If (p_id = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592") Then
                Continue For ' hack p/ esconder Q40 (EstrangeirosSuapeCulturaGeografia) em erasmus
            End If
            ' Questions with an association are listed under the associated id, so the
            ' abbreviation lookup and the stored option both use that id.
            If p.IDAssociacao <> "" Then
                p_id = p.IDAssociacao
            End If
            ' Falls back to the question text when no abbreviation exists or its designation is
            ' blank; e.g. with no entry for p_id, the row shows p.Texto.
            Dim abbrev_designation = abreviations.Try(p_id, New PAAServices.Questionarios.AbreviaturasQuestionario With {.Id = 0, .IdQuestao = p_id, .Designacao = p.Texto}).Designacao
            If (abbrev_designation Is Nothing OrElse abbrev_designation.Trim = "") Then
                abbrev_designation = p.Texto
            End If

            t.Rows.Add(p_id, abbrev_designation)
        Next

        cmb1Serie.SetDataSource(t, "Key", "Value")
        ' The copy gives the second combo its own table, so its rows are held separately from the
        ' first combo's.
        cmb2Serie.SetDataSource(t.Copy, "Key", "Value")
    End Sub

    Private Sub btRemover_Click(sender As Object, e As EventArgs) Handles btRemover.Click
        ' Deletion runs only through the confirmation callback.
        MyMsg.YN("Deseja remover o gráfico?", AddressOf Remover)
    End Sub

    Private Sub Remover()
        PAAServices.GraficosPublicacoes.GraficosPublicacoesService.Delete(graf)
        Me.Close()
        Me.Dispose()
        Bus.Publish(New BusMsgs.RefreshGraficos(Me.SessionId, PAAServices.Graficos.OrigemGrafico.Publicacoes))
    End Sub

    ''' <summary>
    ''' Each chart property is overwritten only when a radio button is checked; otherwise it keeps
    ''' its loaded value.
    ''' </summary>
    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        If BadData() Then Exit Sub

        graf.Titulo = txtTitulo.Text.Trim()
        graf.Opcao1 = cmb1Serie.SelectedValue
        ' The second series is optional and is stored as an empty string when nothing is selected.
        graf.Opcao2 = If(cmb2Serie.SelectedValue Is Nothing, "", cmb2Serie.SelectedValue)
        If rbtBarrasPerc.Checked Then
            graf.Tipologia = TipoGrafico.Barras
        End If
        If rbtBarrasAbs.Checked Then
            graf.Tipologia = TipoGrafico.BarrasAbs
        End If
        If rbtCircular.Checked Then
            graf.Tipologia = TipoGrafico.Circular
        End If
        If rbtGrande.Checked Then
            graf.Tamanho = TamanhoGrafico.Grande
        End If
        If rbtMedio.Checked Then
            graf.Tamanho = TamanhoGrafico.Medio
        End If
        If rbtPequeno.Checked Then
            graf.Tamanho = TamanhoGrafico.Pequeno
        End If
        graf.QuestionarioId = cmbQuestionario.SelectedValue

        ' The chart returned by Save replaces the local reference.
        graf = GraficosPublicacoesService.Save(graf)
        Me.Close()
        Me.Dispose()
        Bus.Publish(New BusMsgs.RefreshGraficos(Me.SessionId, PAAServices.Graficos.OrigemGrafico.Publicacoes))
    End Sub

    ''' <summary>
    ''' Gathers every problem into one warning instead of stopping at the first; e.g. an empty title
    ''' plus the "0" questionnaire yields two lines, and the method returns True.
    ''' </summary>
    Private Function BadData() As Boolean
        Dim msg = ""
        If txtTitulo.Text.Trim() = "" Then
            msg &= "Não introduziu um título." & vbNewLine
        End If

        If cmbQuestionario.SelectedValue Is Nothing OrElse cmbQuestionario.SelectedValue = "0" Then
            msg &= "Não selecionou um questionário." & vbNewLine
        End If

        If cmb1Serie.SelectedValue Is Nothing OrElse cmb1Serie.SelectedValue = "" Then
            msg &= "Não selecionou uma série."
        End If

        If msg <> "" Then MyMsg.W(msg)
        Return msg <> ""
    End Function
End Class
