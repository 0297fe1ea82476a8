' A grid of annual plans, one row per plan, sorted by school year with the newest first. Each
' row's Tag holds the PlanoAnual object shown in it, and every handler reads the plan back from
' that Tag. Clicking an action cell opens a dialog for editing, printing, objectives, attachments
' or periods, or asks to delete the plan. Edits to the name and flag cells only change the tagged
' object in memory until Guardar saves every plan in Dados. planoSelecionado is set on each click
' or edit and is later read by the objectives callback.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports PAAServices
Imports PAAServices.PlanosAnuais
Imports PAAServices.Log

Partial Public Class MenuPlanoAnual
    Inherits UserControlBase
    Implements ImMenu

    Private Const LogIdMenu As LogId = LogId.MenuPlanoLog

    ''' <summary>
    ''' Loaded by Populate and saved in full by Guardar; creation and deletion update it together
    ''' with the grid rows.
    ''' </summary>
    Private Dados As List(Of PlanoAnual)
    ''' <summary>
    ''' Set by CellClick and CellEndEdit; AtualizaObejetivos depends on it still pointing at the row
    ''' clicked when the objectives dialog was opened.
    ''' </summary>
    Private planoSelecionado As PlanoAnual

#Region "Interface Functions"

    ''' <summary>
    ''' Also runs when the school-years dialog raises Recuperou, which reloads everything from the
    ''' service and rebuilds the grid.
    ''' </summary>
    Public Sub Populate() Implements ImMenu.Populate
        Dados = PlanoAnualService.Get()
        dgtApagar.SetBtDeleteTemplate
        dgtAnexos.SetBtFilesTemplate
        dgtEditar.SetBtEditTemplate
        dgtImprimir.SetBtImprimirTemplate
        imgPeriodo.SetBtCalendarioTemplate
        FillGrid()
        ResizeColumns()
    End Sub

    Private Sub FillGrid()
        Me.DG.Rows.Clear()

        ' Plans for 2020 and 2019 produce the 2020 row first.
        For Each Dado In Dados.OrderByDescending(Function(x) x.AnoLetivo)
            ' Addition binds tighter than &, so AnoLetivo 2023 gives "2023/2024".
            Dim anoletivoStr As String = Dado.AnoLetivo & "/" & Dado.AnoLetivo + 1
            ' Values are positional and must follow the grid's column order; the trailing "PE" is
            ' the text of the objectives button cell.
            Me.DG.Rows.Add("", Dado.Nome, anoletivoStr, Dado.AceitaPropostas, Dado.AceitaAvaliacoes, Dado.DisponovelParaConsulta, Dado.DisponovelParaCalendario, Dado.EnviarNotificacoes, "PE")

            ' Links the row to its plan; the click, edit and delete handlers get the object back
            ' with TryCast.
            DG.LastRow.Tag = Dado
            DG.LastRow.Cells(dgtPE.Name).ToolTipText = "Objetivos do projeto educativo"
            DG.LastRow.Cells(dgtEditar.Name).ToolTipText = "Redigir plano"
            DG.LastRow.Cells(dgtImprimir.Name).ToolTipText = "Imprimir"
            DG.LastRow.Cells(dgtApagar.Name).ToolTipText = "Eliminar"
            DG.LastRow.Cells(dgtAnexos.Name).ToolTipText = "Anexo"
        Next
    End Sub

#End Region

#Region "Detail Buttons"
    Private Sub DGVCorpoEducativo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        ' Header clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex >= 0 Then
            Dim selectedValue As PlanoAnual = TryCast(Me.DG.Rows(e.RowIndex).Tag, PlanoAnual)
            planoSelecionado = selectedValue
            ' Cells that match none of these branches do nothing here; edits to them are handled
            ' in CellEndEdit.
            If e.ColumnIndex = dgtEditar.Index Then
                Using x As New JEscolheConfigPAA()
                    x.Populate(selectedValue)
                    x.ShowDialog()
                End Using
            ElseIf e.ColumnIndex = dgtImprimir.Index Then
                Using x As New JImpressoesPAA()
                    x.Populate(selectedValue.AnoLetivo)
                    x.ShowDialog()
                End Using
            ElseIf e.ColumnIndex = dgtPE.Index Then
                Dim x As New JSelecionarObjetivosProjeetoEducativo
                ' Objectives are passed sorted by Ordem, and the chosen list comes back through
                ' EnviaObjetivos to AtualizaObejetivos.
                x.PopulateForm(selectedValue.Objetivos.OrderBy(Function(o) o.Ordem).ToList())
                AddHandler x.EnviaObjetivos, AddressOf AtualizaObejetivos
                x.ShowDialog()

            ElseIf e.ColumnIndex = dgtAnexos.Index Then
                Dim x As New JAnexosPlanos()
                x.PopulateForm(selectedValue.Id)
                x.ShowDialog()

            ElseIf e.ColumnIndex = imgPeriodo.Index Then
                ' Plans before 2019 go to the older dialog, which takes the whole plan; later ones
                ' pass only the year.
                If selectedValue.AnoLetivo < 2019 Then
                    Using x As New JConfigPeriodosOld()
                        x.Populate(selectedValue)
                        x.ShowDialog()
                    End Using
                Else
                    Using x As New JConfigPeriodos()
                        x.Populate(selectedValue.AnoLetivo)
                        x.ShowDialog()
                    End Using
                End If

            ElseIf e.ColumnIndex = dgtApagar.Index Then
                Dim atividadesPlano = Atividades.AtividadeService.Get(selectedValue.Id)

                ' Without activities one confirmation is enough; otherwise SegConfirmacao asks a
                ' second time. The row index travels as the callback argument.
                If atividadesPlano.Count = 0 Then
                    MyMsg.YN(
                        "Deseja apagar o plano selecionado?",
                        AddressOf ApagaLinha,
                        e.RowIndex
                    )
                Else
                    MyMsg.YN(
                        String.Format("O plano selecionado já tem atividades associadas, que serão igualmente removidas.{0}Prosseguir com a operação?", Environment.NewLine),
                        AddressOf SegConfirmacao,
                        e.RowIndex
                    )
                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Persists every plan in Dados, including flags changed only in the grid, then announces the
    ''' change on the bus with the session id.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        For Each Dado In Dados
            PlanoAnualService.Save(Dado)
        Next

        Bus.Publish(New BusMsgs.CriouPlano(SessionId))
    End Sub

    Private Sub ResetCores()
        For Each R As DataGridViewRow In DG.Rows
            R.Cells(dgtAlert.Index).Style.BackColor = System.Drawing.Color.White
            R.Cells(dgtAlert.Index).Style.SelectionBackColor = System.Drawing.Color.FromArgb(237, 237, 237)
        Next
    End Sub

    ''' <summary>
    ''' Reached only after the first Yes; a second Yes passes the same row index on to ApagaLinha.
    ''' </summary>
    Private Sub SegConfirmacao(indexLinha As Integer)
        MyMsg.YN(
            String.Format("Todas as atividades propostas e realizadas, bem como as respetivas avaliações e dados associados serão irremediavelmente perdidos.{0}Prosseguir, ainda assim, com a remoção?", Environment.NewLine),
            AddressOf ApagaLinha,
            indexLinha
            )
    End Sub

    Private Sub ApagaLinha(indexLinha As Integer)
        Dim logAction As String = LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.RemovacaoPlano)
        ' The plan is read from the row's Tag before the row is removed, so the log text can still
        ' use its year.
        Dim row As DataGridViewRow = DG.Rows(indexLinha)
        Dim value As PlanoAnual = TryCast(row.Tag, PlanoAnual)

        PlanoAnualService.Delete(value)

        LogService.Save(New PAAServices.Log.Log(
            logAction,
            Now,
            UserSession.Get().Nome,
            "Plano para o ano letivo de '" & value.AnoLetivo & "/" & value.AnoLetivo + 1 & "' removido a " & Now.Date.To_ddmmyyyy_ZeroPadded() & " por " & UserSession.Get().Nome
        ))
        ' Removing the plan from Dados as well keeps Guardar from saving a plan that was just
        ' deleted.
        Dados.Remove(value)
        DG.Rows.Remove(row)
    End Sub

    ''' <summary>
    ''' Detects renamed acronyms by comparing the returned list with a fresh copy of the plan loaded
    ''' by Id, matching objectives by description. Example: a stored objective with acronym O1 that
    ''' comes back as O2 records O1 → O2.
    ''' </summary>
    Private Sub AtualizaObejetivos(l As List(Of ObjetivoPlanoAnual))
        Dim objetivosEditados As New Dictionary(Of String, String)
        Dim pl As PlanoAnual = PAAServices.PlanosAnuais.PlanoAnualService.Get(planoSelecionado.Id)

        For Each x As ObjetivoPlanoAnual In l
            ' An objective whose description is new finds no match and is not recorded; with
            ' duplicate descriptions Find takes the first one.
            Dim anterior As ObjetivoPlanoAnual = pl.Objetivos.Find(Function(y) y.Descricao = x.Descricao)
            If anterior IsNot Nothing AndAlso x.Sigla <> anterior.Sigla Then
                objetivosEditados(anterior.Sigla) = x.Sigla
            End If
        Next

        planoSelecionado.Objetivos = l
        ' The instance returned by Save replaces planoSelecionado, and its Id is the one used for
        ' the answer update below.
        planoSelecionado = PlanoAnualService.Save(planoSelecionado)

        ' Answers are rewritten only when at least one acronym changed.
        If objetivosEditados.Count > 0 Then
            PlanoAnualService.UpdateObjectivosNasRespostas(planoSelecionado.Id, objetivosEditados)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' CriaPlanoNoAno adds a new plan row, and Recuperou reloads the whole menu.
    ''' </summary>
    Private Sub btnAnosLetivos_Click(sender As Object, e As EventArgs) Handles btnAnosLetivos.Click
        Dim windows As New JGerirAnosLetivos

        windows.PopulateForm()
        AddHandler windows.CriaPlanoNoAno, AddressOf CriaPlanoComAno
        AddHandler windows.Recuperou, AddressOf Populate
        windows.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds an empty plan with every flag false, shows it in a new row, saves it, logs the
    ''' creation and adds the saved instance to Dados.
    ''' </summary>
    Private Sub CriaPlanoComAno(ano As Integer)
        Dim logAction As String = LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.CriacaoPlano)

        Dim plano As New PlanoAnual With {
                    .Nome = "",
                    .AnoLetivo = ano,
                    .Anexos = New List(Of Integer),
                    .Objetivos = New List(Of ObjetivoPlanoAnual)
                }
        Dim anoletivoStr As String = ano & "/" & ano + 1
        DG.Rows.Add("", plano.Nome, anoletivoStr, False, False, False, False, False, "PE")
        DG.LastRow.Tag = plano

        plano = PlanoAnualService.Save(plano)
        LogService.Save(New PAAServices.Log.Log(logAction, Now, UserSession.Get().Nome, "Plano para o ano letivo de '" & plano.AnoLetivo & "/" & plano.AnoLetivo + 1 & "' criado a " & Now.Date.To_ddmmyyyy_ZeroPadded() & " por " & UserSession.Get().Nome))

        Dados.Add(plano)
    End Sub

    Private Sub DGVPlanoAnual_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellEndEdit
        If e.RowIndex >= 0 Then
            Dim row As DataGridViewRow = Me.DG.Rows(e.RowIndex)
            Dim selectedValue As PlanoAnual = TryCast(row.Tag, PlanoAnual)
            planoSelecionado = selectedValue

            ' Any listed column triggers copying the name and all five flags from the row into the
            ' tagged plan; nothing is saved until Guardar.
            If {dgtPlano.Index, dgtAceitaAvaliacoes.Index, dgtAceitaPropostas.Index,
                    dgtDisponivelParaConsulta.Index, dgtAno.Index, dgtEnviarNotificacoes.Index,
                    dgtDisponivelCalendario.Index}.Contains(e.ColumnIndex) Then
                planoSelecionado.Nome = CStr(row.Cells(dgtPlano.Index).Value)
                planoSelecionado.DisponovelParaConsulta = CBool(row.Cells(dgtDisponivelParaConsulta.Index).Value)
                planoSelecionado.AceitaAvaliacoes = CBool(row.Cells(dgtAceitaAvaliacoes.Index).Value)
                planoSelecionado.AceitaPropostas = CBool(row.Cells(dgtAceitaPropostas.Index).Value)
                planoSelecionado.EnviarNotificacoes = CBool(row.Cells(dgtEnviarNotificacoes.Index).Value)
                planoSelecionado.DisponovelParaCalendario = CBool(row.Cells(dgtDisponivelCalendario.Index).Value)
            End If
        End If
    End Sub

    Private Sub DG_Resize(sender As Object, e As EventArgs) Handles DG.Resize
        ResizeColumns()
    End Sub

    Public Sub ResizeColumns()
        ' A fixed 60 pixels is reserved, and dgtPlano takes whatever width the other columns
        ' leave. Example: a width of 1000 with 700 for the other columns gives 1000 - 60 - 700 =
        ' 240.
        Dim anoLetivo As Integer = 60
        dgtPlano.Width = Me.Width - anoLetivo - dgtAnexos.Width - dgtAceitaAvaliacoes.Width - dgtDisponivelCalendario.Width - dgtAceitaPropostas.Width - dgtAlert.Width - dgtAno.Width - dgtApagar.Width - dgtDisponivelParaConsulta.Width - dgtPE.Width - dgtImprimir.Width - dgtEditar.Width - dgtScroll.Width - dgtEnviarNotificacoes.Width - imgPeriodo.Width
        Me.DG.Update()
    End Sub

    Private Sub btPlurianuais_Click(sender As Object, e As EventArgs) Handles btPlurianuais.Click
        ' Needs a current row; the recovery dialog gets that plan's year and the year before it.
        If Me.DG.CurrentRow IsNot Nothing Then
            Dim planoAtual As PlanoAnual = TryCast(Me.DG.CurrentRow.Tag, PlanoAnual)
            Using x As New JRecuperaPlurianuais
                x.PopulateForm(planoAtual.AnoLetivo, planoAtual.AnoLetivo - 1)
                x.ShowDialog()
            End Using

            ' The warning appears only after the recovery dialog has closed.
            MyMsg.W("Atenção: ao recuperar atividades plurianuais, todas as perguntas e respostas do questionário anterior e que não constarem no de proposta do plano atual serão apagadas." & vbNewLine _
                  & "Por essa razão, antes de recuperar estas atividades deve ser confirmado que o questionário do plano anterior foi recuperado ou revisto.")
        End If
    End Sub

    Private Sub btEquipas_Click(sender As Object, e As EventArgs) Handles btEquipas.Click
        Dim equipas As New JEquipas
        equipas.ShowDialog()
        ' Populate runs after ShowDialog returns.
        equipas.Populate()
    End Sub

    Private Sub btLog_Click(sender As Object, e As EventArgs) Handles btLog.Click
        Dim logs As New JLogViewer
        ' Shows only this menu's log key, limited to creation, removal and recovery entries.
        logs.Populate(LogId.MenuPlanoLog, {LogId.CriacaoPlano, LogId.RemovacaoPlano, LogId.RecuperacaoPlano}.ToList())
        logs.ShowDialog()
    End Sub

    Private Sub btMotivos_Click(sender As Object, e As EventArgs) Handles btMotivos.Click
        Using x As New JMotivos()
            x.Populate()
            x.ShowDialog()
        End Using
    End Sub
End Class
