' A form for creating or editing a saved chart definition, where one of the two Populate overloads
' must run first because it sets the graf field that every other member reads. PrePreenchimento
' then fills both series combos with the question list for the chart's origin. Saving checks the
' input with BadData, copies title, series, type and size onto graf, stores it through
' GraficosService, closes the form and publishes RefreshGraficos for that origin. Removal asks for
' confirmation, then deletes, closes and publishes the same message.
Imports CalneVex.BusMsgs
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Graficos

Public Class JAddGrafico
    ''' <summary>
    ''' Chart being edited; it stays Nothing until a Populate overload assigns it.
    ''' </summary>
    Dim graf As PAAServices.Graficos.Grafico

    ''' <summary>
    ''' A new chart for the current user has nothing stored yet, so the remove button is hidden.
    ''' </summary>
    Public Sub Populate(ByVal origem As OrigemGrafico)
        graf = New PAAServices.Graficos.Grafico(UserSession.Get.IDUtilizador)
        graf.Origem = origem
        btRemover.Visible = False
        PrePreenchimento()
    End Sub

    Public Sub Populate(ByVal g As Grafico)
        graf = g

        ' The combos are filled before SelectedValue is set so that the stored Opcao1 and Opcao2
        ' keys can match rows.
        PrePreenchimento()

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
            Case TipoGrafico.BarrasPercentagem
                rbtBarrasPerc.Checked = True
            Case TipoGrafico.BarrasAbsolutas
                rbtBarrasAbs.Checked = True
            Case TipoGrafico.Circular
                rbtCircular.Checked = True
        End Select
        cmb1Serie.SelectedValue = g.Opcao1
        cmb2Serie.SelectedValue = g.Opcao2
    End Sub

    Private Sub PrePreenchimento()
        ' For any origin not listed here, the combos are left without a data source.
        Select Case graf.Origem
            Case PAAServices.Graficos.OrigemGrafico.AutoAvaliacao
                FillCmbs(PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionary(UserSession.Get.AnoLetivo))

            Case PAAServices.Graficos.OrigemGrafico.Heteroavaliacao
                FillCmbs(PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryAutoAval(UserSession.Get.AnoLetivo))

            Case PAAServices.Graficos.OrigemGrafico.HeteroavaliacaoInterna
                Dim p = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryHeteroAvalGraficos(UserSession.Get.AnoLetivo)
                ' The prefixes keep student and non-student questions apart once the two lists are
                ' merged into one.
                p.ForEach(Sub(x) x.Texto = "Aval. alunos - " & x.Texto)

                Dim questoesAvalOutros = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionaryHeteroNaoAlunoAvalGraficos(UserSession.Get.AnoLetivo)
                questoesAvalOutros.ForEach(Sub(x) x.Texto = "Aval. outros - " & x.Texto)
                p.AddRange(questoesAvalOutros)
                FillCmbs(p)
        End Select

    End Sub

    Private Sub FillCmbs(ByVal perguntas As List(Of PAAServices.Questionarios.Pergunta))
        Dim dt As New DataTable
        dt.SetStructure(Of String, String)
        ' The placeholder row has an empty key, which BadData rejects for the first series but
        ' which the second series may keep.
        dt.Rows.Add("", "<Escolha>")

        Dim abrevs = PAAServices.Questionarios.AbreviaturasQuestionarioServices.HashAbreviaturas
        For Each pergunta In perguntas
            Dim questionQueSeAvalia = pergunta.ID

            'Tirar avaliação custos externos, que é saco sem fundo e logo não tem gráficos associados
            If questionQueSeAvalia = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then Continue For


            ' When a question has an association, that association's ID becomes the row key, so
            ' linked questions share one key.
            If pergunta.IDAssociacao <> "" Then
                questionQueSeAvalia = pergunta.IDAssociacao
            End If

            ' When no abbreviation is found, the fallback object carries the question text, so
            ' that text becomes the designation.
            Dim designacao = abrevs.Try(questionQueSeAvalia, New PAAServices.Questionarios.AbreviaturasQuestionario With {.Id = 0, .IdQuestao = questionQueSeAvalia, .Designacao = pergunta.Texto}).Designacao

            If designacao Is Nothing OrElse designacao.Trim = "" Then designacao = pergunta.Texto

            dt.Rows.Add(questionQueSeAvalia, designacao)
        Next

        cmb1Serie.SetDataSource(dt, "Key", "Value")
        ' The second combo gets its own copy of the table so the two combos do not bind to the
        ' same source.
        cmb2Serie.SetDataSource(dt.Copy, "Key", "Value")
    End Sub


    Private Sub btRemover_Click(sender As Object, e As EventArgs) Handles btRemover.Click
        MyMsg.YN("Deseja remover o gráfico?", AddressOf Remover)
    End Sub

    Private Sub Remover()
        PAAServices.Graficos.GraficosService.Delete(graf)
        Me.Close()
        Me.Dispose()
        ' graf is still held after Dispose, so its origin can be read for the refresh message.
        Bus.Publish(New RefreshGraficos(Me.SessionId, graf.Origem))
    End Sub

    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        If BadData() Then Exit Sub

        graf.Titulo = txtTitulo.Text.Trim

        graf.Opcao1 = CStr(cmb1Serie.SelectedValue)
        ' A missing second-series selection is stored as an empty string.
        graf.Opcao2 = CStr(If(cmb2Serie.SelectedValue Is Nothing, "", cmb2Serie.SelectedValue))

        ' If none of these radio buttons is checked, the chart keeps its previous type and size.
        If rbtBarrasPerc.Checked Then
            graf.Tipologia = TipoGrafico.BarrasPercentagem
        End If

        If rbtBarrasAbs.Checked Then
            graf.Tipologia = TipoGrafico.BarrasAbsolutas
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

        ' The object returned by Save replaces graf, so the refresh uses the saved chart's origin.
        graf = PAAServices.Graficos.GraficosService.Save(graf)

        Me.Close()
        Me.Dispose()
        Bus.Publish(New RefreshGraficos(Me.SessionId, graf.Origem))
    End Sub

    Private Function BadData() As Boolean
        Dim msg = ""

        If txtTitulo.Text.Trim = "" Then
            ' CR LF puts both messages on separate lines when both fail.
            msg &= "Não introduziu um título." & Chr(13) & Chr(10)
        End If

        If cmb1Serie.SelectedValue Is Nothing OrElse cmb1Serie.SelectedValue = "" Then
            msg &= "Não selecionou uma série."
        End If

        If msg <> "" Then MyMsg.W(msg)

        ' True means invalid, and btGuardar_Click then stops before changing graf.
        Return msg <> ""
    End Function


End Class
