' Builds and maintains the editing screen for one questionnaire (Questionario). PopulateForm
' stores the questionnaire and school year, and every handler reads them, so it must run first.
' FillGrid renders the questions as a tree of list rows, each child placed right under its parent,
' with checkbox, edit and delete controls. Those controls, drag-and-drop and the add, edit and
' delete dialogs change the in-memory Pergunta objects, write a log entry, persist the whole
' questionnaire through QuestionarioService.Update and usually call FillGrid again. ResizeColumns
' keeps the two free-text columns sharing whatever width the fixed columns leave.
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Common
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarMais.Core.Web.Style
Imports PAAServices
Imports PAAServices.Questionarios
Imports InovarMais.Core.Extensions

Public Class CriarEditarQuestionario
    ''' <summary>
    ''' Each log entry's key is built by combining this menu ID with the ID of the action; the log
    ''' viewer filters on the same menu ID.
    ''' </summary>
    Private Const LogIdMenu As LogId = LogId.MenuQuestionariosLog

    ''' <summary>
    ''' Assigned only in PopulateForm; every handler reads it and persists it whole after each
    ''' change.
    ''' </summary>
    Private q As Questionario
    Private anoLetivo As Integer

    Public Sub PopulateForm(q As Questionario, anoLetivo As Integer)
        Me.q = q
        Me.anoLetivo = anoLetivo

        FillGrid()
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Adds one row per question in the list, sorted by Ordem, and recurses for each question's
    ''' children right after that question's own row, so the rows come out in depth-first order.
    ''' </summary>
    Private Sub FillGridXXX(perguntas As List(Of Pergunta))
        Dim perguntasAdicionadas As New List(Of Gizmox.WebGUI.Forms.ListViewItem)

        For Each p In perguntas.OrderBy(Function(x) x.Ordem)
            ' Rows deeper than 1 are shown as sub-questions.
            Dim prof As Integer = q.Profundidade(p)

            Dim erroOpcaoRemovida As Boolean = False

            Dim lvItem As New Gizmox.WebGUI.Forms.ListViewItem()

            If prof > 1 Then
                ' Flags the sub-question when no option of its linked parent question has a Valor
                ' containing the expected activating answer; this is a substring match, not
                ' equality.
                erroOpcaoRemovida = q.Perguntas.FirstOrDefault(Function(x) x.ID = p.IDLigacaoPergunta).OpcoesDeResposta.Any(Function(x) x.Valor.Contains(p.LigacaoRepostaPergunta)) = False

                ' With an indent from GetSpacer, e.g. depth 3 gives eight spaces, then the
                ' activating answer and the question text.
                lvItem.SubItems.Add(GetSpacer(prof) & " » " & p.LigacaoRepostaPergunta & " » " & p.Texto & If(erroOpcaoRemovida, " (Opção removida)", ""))
            Else
                lvItem.SubItems.Add(p.Texto)
            End If

            lvItem.SubItems.Add(p.TipoDeResposta.GetDescription)

            ' Only questions that can be deactivated get live Ativo and Obrigatório checkboxes;
            ' each checkbox's Tag holds the question so its handler can change it directly.
            If p.PodeSerDesativada Then
                Dim checkBoxAtivo As New CheckBox()
                checkBoxAtivo.Checked = p.Ativo
                checkBoxAtivo.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                checkBoxAtivo.Dock = DockStyle.Top
                checkBoxAtivo.BackColor = Drawing.Color.Transparent
                lvItem.SubItems.Add(checkBoxAtivo)
                checkBoxAtivo.Tag = p

                AddHandler checkBoxAtivo.CheckedChanged, AddressOf AlteraEstado


                ' Questions copied from another questionnaire (non-empty IDAssociacao) get an
                ' empty panel instead of the Obrigatório checkbox, which keeps the columns
                ' aligned.
                If p.IDAssociacao <> "" Then
                    lvItem.SubItems.Add(New Panel())
                Else
                    Dim checkBoxObrigatoriedade As New CheckBox()
                    checkBoxObrigatoriedade.Checked = p.RespostaObrigatoria
                    checkBoxObrigatoriedade.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                    checkBoxObrigatoriedade.BackColor = Drawing.Color.Transparent
                    lvItem.SubItems.Add(checkBoxObrigatoriedade)
                    checkBoxObrigatoriedade.Tag = p

                    AddHandler checkBoxObrigatoriedade.CheckedChanged, AddressOf AlteraObrigatoriedade
                End If

            Else
                ' Questions that cannot be deactivated show a fixed check icon in both the Ativo
                ' and Obrigatório columns.
                Dim chean As New Panel()
                chean.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.check)
                chean.BackgroundImageLayout = ImageLayout.Center
                chean.BackColor = Drawing.Color.Transparent

                lvItem.SubItems.Add(chean)

                'Sem obrigatoriedade

                Dim chean2 As New Panel()
                chean2.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.check)
                chean2.BackgroundImageLayout = ImageLayout.Center
                chean2.BackColor = Drawing.Color.Transparent

                lvItem.SubItems.Add(chean2)
            End If

            ' The editable-after-approval checkbox exists only for the Proposta questionnaire;
            ' other questionnaires get a transparent panel so every row has the same number of
            ' subitems.
            If q.ID = PAAServices.Questionarios.Proposta.ID Then

                Dim escEditavel As New CheckBox()
                escEditavel.Checked = p.PodeSerEditadaPosAprovacao
                escEditavel.CheckAlign = Drawing.ContentAlignment.MiddleCenter
                escEditavel.BackColor = Drawing.Color.Transparent
                lvItem.SubItems.Add(escEditavel)
                escEditavel.Tag = p

                AddHandler escEditavel.CheckedChanged, AddressOf AlteraEditavel

                ToolTip1.SetToolTip(escEditavel, "Editável pós aprovação")

            Else
                lvItem.SubItems.Add(New Panel() With {.BackColor = Drawing.Color.Transparent})
            End If

            ' When OpcoesDeResposta is Nothing the one-element array {""} makes s an empty string;
            ' otherwise the values are joined with commas, e.g. "Sim,Não".
            Dim s As String = String.Join(",", If(p.OpcoesDeResposta IsNot Nothing, p.OpcoesDeResposta.Select(Function(x) x.Valor), {""}))

            lvItem.SubItems.Add(s)
            ' A sub-question whose activating answer no longer matches gets a pink first cell and
            ' a warning tooltip in place of the options list.
            If erroOpcaoRemovida Then
                lvItem.SubItems(0).BackColor = Drawing.Color.LightPink
                lvItem.ToolTipText = "Esta sub-pergunta não recolherá respostas pois a resposta que a ativa é inválida." & vbCrLf & "Para corrigir a situação remova-a ou altere a resposta de ativação esperada."
            Else
                lvItem.ToolTipText = s
            End If


            Dim btEdit As New Button
            btEdit.CustomTemplate = "btEdit"

            ' The CategoriaModalidade question always shows its edit button and opens its own
            ' dialog in place of the generic editor.
            If p.ID = Proposta.CategoriaModalidade Then
                CType(btEdit, Control).Visible = True
                AddHandler CType(btEdit, Control).Click, AddressOf EditarCategoriaModalidade
            Else
                ' Copied questions (non-empty IDAssociacao) and questions that cannot be deleted
                ' have no visible edit button.
                CType(btEdit, Control).Visible = p.PodeSerApagado AndAlso (p.IDAssociacao Is Nothing OrElse p.IDAssociacao = "")
                AddHandler CType(btEdit, Control).Click, AddressOf EditaLinha
            End If

            lvItem.SubItems.Add(CType(btEdit, Control))


            ' The buttons carry their row in Tag, and the row carries its question in Tag, so
            ' click handlers can reach both.
            CType(btEdit, Component).Tag = lvItem


            Dim btApagar As New Button
            btApagar.CustomTemplate = "btDelete"
            CType(btApagar, Control).Visible = p.PodeSerApagado
            lvItem.SubItems.Add(CType(btApagar, Control))

            CType(btApagar, Component).Tag = lvItem
            AddHandler CType(btApagar, Control).Click, AddressOf ApagaLinha

            LV.Items.Add(lvItem)
            CType(lvItem, Component).Tag = p
            perguntasAdicionadas.Add(lvItem)
            lvItem.AllowDrag = True
            lvItem.AllowDrop = True

            Styler.ForceApply(btEdit)
            Styler.ForceApply(btApagar)

            AddHandler CType(lvItem, Component).DragDrop, AddressOf lvConfig_DragDrop
            ' Ordem is renumbered from the row's display position on every fill, so the stored
            ' order follows what the user sees once the questionnaire is next persisted.
            p.Ordem = lvItem.Index + 1

            ' Children are the questions whose IDLigacaoPergunta equals this question's ID;
            ' recursing here places them directly below their parent.
            Dim lalalal = q.Perguntas.FindAll(Function(x) x.IDLigacaoPergunta = p.ID)
            If lalalal.Any Then
                FillGridXXX(lalalal)
            End If
        Next

        ' perguntasAdicionadas holds only the rows added by this call, so a row can be dropped
        ' only onto its siblings under the same parent (or onto other top-level rows), never onto
        ' itself.
        For Each pItem In perguntasAdicionadas
            CType(pItem, Component).DragTargets = perguntasAdicionadas.ToArray
            CType(pItem, Component).ExcludedDragTargets = {pItem}
        Next

    End Sub

    Private Sub FillGrid()
        ' Top-level questions are those with no parent link; FillGridXXX adds their descendants.
        Dim perguntas = q.Perguntas.FindAll(Function(x) String.IsNullOrEmpty(x.IDLigacaoPergunta))

        LV.Items.Clear()

        FillGridXXX(perguntas)
    End Sub

    Private Sub SelectRow(sender As Object, e As EventArgs)
        Dim lvItem = TryCast(TryCast(sender, Label).Tag, ListViewItem)
        Dim q = lvItem.Tag
        LV.SelectedItem = lvItem
    End Sub

    ''' <summary>
    ''' Returns four spaces for each level beyond the first: size 3 yields eight spaces, and size 1
    ''' or less yields an empty string.
    ''' </summary>
    Private Function GetSpacer(size As Integer) As String
        Dim lInt As New List(Of String)
        For i As Integer = 2 To size
            lInt.Add("    ")
        Next
        Return String.Join("", lInt)
    End Function

    ''' <summary>
    ''' Moves the dragged row to the target's position, renumbers every question's Ordem to its
    ''' 1-based row position, persists the questionnaire, then rebuilds the grid.
    ''' </summary>
    Private Sub lvConfig_DragDrop(sender As Object, e As DragEventArgs)
        Dim DDTarget As Component = TryCast(e, DragDropEventArgs).ExplicitTarget
        Dim DDSource As Component = TryCast(e, DragDropEventArgs).Source

        Dim lviTarget As ListViewItem = TryCast(DDTarget, ListViewItem)
        Dim lviSource As ListViewItem = TryCast(DDSource, ListViewItem)

        If lviTarget IsNot Nothing AndAlso lviSource IsNot Nothing Then
            Dim tIndex = lviTarget.Index
            Dim sIndex = lviSource.Index

            Dim pTarget = TryCast(CType(lviTarget, Component).Tag, Pergunta)
            Dim pSource = TryCast(CType(lviSource, Component).Tag, Pergunta)

            Dim tempOrdem = pTarget.Ordem
            pSource.Ordem = tempOrdem

            ListViews.MoveItem(LV, sIndex, tIndex)
            LV.Update()

            ' Each question matching the row's ID gets that row's position, e.g. the third row
            ' gets Ordem 3.
            For i As Integer = 1 To LV.Items.Count Step 1
                Dim item = LV.Items(i - 1)
                Dim pb = TryCast(CType(item, Component).Tag, Pergunta)

                q.Perguntas.Where(Function(x) x.ID = pb.ID).ToList.ForEach(
                    Sub(o)
                        o.Ordem = i
                    End Sub)
            Next


            QuestionarioService.Update(q, anoLetivo)
            ' Rebuilding renumbers again by depth-first position and refreshes the drag targets.
            FillGrid()
        End If


    End Sub

    ''' <summary>
    ''' Only the AutoAvaliacao questionnaire offers a choice between creating a new question and
    ''' copying questions from the Proposta questionnaire; every other questionnaire goes straight
    ''' to a new question.
    ''' </summary>
    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        If q.ID = AutoAvaliacao.ID Then
            MyMsg.Op("Que tipo de pergunta deseja adicionar?", "Nova pergunta", "Pergunta do questionário de proposta", AddressOf AddNewQuestion, AddressOf AddOtherQuestion)
        Else
            AddNewQuestion()
        End If
    End Sub

    ''' <summary>
    ''' The dialog raises AddExistingQ with the chosen questions; the Using block disposes it once
    ''' it closes.
    ''' </summary>
    Private Sub AddOtherQuestion()
        Using j As New JAddPropostaQ
            j.Populate(q)
            AddHandler j.AddExistingQ, AddressOf AddExistingQ
            j.ShowDialog()
        End Using
    End Sub

    Private Sub AddNewQuestion()
        ' School years before 2019 use the original question editor; 2019 and later use the V2
        ' editor, which also receives the questionnaire. Either way the new question gets a fresh
        ' GUID, an empty option list and can be deleted, and Atualiza receives the result.
        If anoLetivo < 2019 Then
            Using j As New JInserirEditarPergunta
                j.PopulateForm(New Pergunta With {.ID = Guid.NewGuid.ToString, .PodeSerApagado = True, .OpcoesDeResposta = New List(Of OpcaoResposta)}, True)
                AddHandler j.Grava, AddressOf Atualiza
                j.ShowDialog()
            End Using
        Else
            Using j As New JInserirEditarPerguntaV2
                j.PopulateForm(New Pergunta With {.ID = Guid.NewGuid.ToString, .PodeSerApagado = True, .OpcoesDeResposta = New List(Of OpcaoResposta)}, True, q)
                AddHandler j.Grava, AddressOf Atualiza
                j.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Each chosen question keeps its source ID in IDAssociacao and gets a new GUID, so it is a
    ''' separate question linked to its origin. Ordem 0 sorts it ahead of the others at its level
    ''' until FillGrid renumbers it.
    ''' </summary>
    Private Sub AddExistingQ(lQ As List(Of Pergunta))
        For Each p In lQ
            p.IDAssociacao = p.ID
            p.ID = Guid.NewGuid.ToString
            p.PodeSerApagado = True
            p.PodeSerDesativada = True
            p.PodeSerEditadaPosAprovacao = False
            p.Ativo = True
            p.Ordem = 0
            q.Perguntas.Add(p)
        Next

        QuestionarioService.Update(q, anoLetivo)
        FillGrid()
    End Sub


    ''' <summary>
    ''' A question whose ID is not yet in the questionnaire is added and logged as created;
    ''' otherwise the edit is logged, quoting the old and new text when textoOriginal differs from
    ''' the stored text.
    ''' </summary>
    Private Sub Atualiza(p As Pergunta, textoOriginal As String)
        Dim pexist = q.Perguntas.FirstOrDefault(Function(x) x.ID = p.ID)
        If pexist Is Nothing Then
            q.Perguntas.Add(p)
            Log.LogService.Save(New Log.Log(LogHelper.BuildKey(LogIdMenu, LogId.CriaPergunta), Now, UserSession.Get.Nome, "Pergunta '" & p.Texto & "' criada no questionário '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))

        Else
            Dim llogId = LogHelper.BuildKey(LogIdMenu, LogId.EditaPergunta)
            If pexist.Texto <> textoOriginal Then
                Log.LogService.Save(New Log.Log(llogId, Now, UserSession.Get.Nome, "Pergunta editada de '" & textoOriginal & "' para '" & p.Texto & "' no questionário '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))
            Else
                Log.LogService.Save(New Log.Log(llogId, Now, UserSession.Get.Nome, "Pergunta '" & p.Texto & "' editada no questionário '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))

            End If
            pexist = p
        End If

        QuestionarioService.Update(q, anoLetivo)
        FillGrid()
    End Sub

    ''' <summary>
    ''' rIndex is the row index captured when the user asked to delete; the question and all of its
    ''' descendants are removed, one log entry is written and the grid is rebuilt.
    ''' </summary>
    Private Sub ApagaPergunta(rIndex As Integer)
        Dim llogId = LogHelper.BuildKey(LogIdMenu, LogId.ApagaPergunta)

        Dim p = TryCast(LV.Items(rIndex).Tag, Pergunta)
        q.Perguntas.Remove(p)

        ' The descendants come back as clones, so they are removed by matching ID, not by
        ' reference.
        GetPerguntasARemover(p.ID).ForEach(Sub(x)
                                               q.Perguntas.RemoveAll(Function(f) f.ID = x.ID)
                                           End Sub)

        Log.LogService.Save(New Log.Log(llogId, Now, UserSession.Get.Nome, "Pergunta '" & p.Texto & "' apagada do questionário '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))
        QuestionarioService.Update(q, anoLetivo)
        FillGrid()

    End Sub

    ''' <summary>
    ''' Collects every descendant of the question with the given ID. For example, if A has child B
    ''' and B has child C, calling it with A's ID finds [B], recurses to get [C], and returns [B,
    ''' C].
    ''' </summary>
    Private Function GetPerguntasARemover(IdP As String) As List(Of Pergunta)
        Dim lx = DeepClone(q.Perguntas.FindAll(Function(x) x.IDLigacaoPergunta = IdP))
        ' A question with no children ends the recursion with an empty list.
        If Not lx.Any Then Return lx
        Dim lp As New List(Of Pergunta)
        For Each pp In lx
            lp.AddRange(GetPerguntasARemover(pp.ID))
        Next
        lx.AddRange(lp)
        Return lx
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btPreVisualizar.Click
        Dim ncp As New JPreencherQuestionario
        ' The preview fills the form with the current questionnaire and an empty new activity.
        ncp.PopulateForm(q, New PAAServices.Atividades.Atividade, True, False, False)
        ncp.ShowDialog()
    End Sub

    Private Sub EditaLinha(sender As Object, e As EventArgs)
        Dim lvItem = TryCast(TryCast(sender, Gizmox.WebGUI.Forms.Button).Tag, ListViewItem)
        Dim p = TryCast(lvItem.Tag, Pergunta)

        LV.SelectedItem = lvItem

        ' Editing is allowed only for questions that can be deleted; the year split and the
        ' Atualiza callback match AddNewQuestion, but False is passed where a new question passes
        ' True.
        If p.PodeSerApagado Then
            If anoLetivo < 2019 Then
                Using j As New JInserirEditarPergunta
                    j.PopulateForm(p, False)
                    AddHandler j.Grava, AddressOf Atualiza
                    j.ShowDialog()
                End Using
            Else
                Using j As New JInserirEditarPerguntaV2
                    j.PopulateForm(p, False, q)
                    AddHandler j.Grava, AddressOf Atualiza
                    j.ShowDialog()
                End Using
            End If
        End If
    End Sub

    Private Sub EditarCategoriaModalidade(sender As Object, e As EventArgs)
        Dim lvItem = TryCast(TryCast(sender, Gizmox.WebGUI.Forms.Button).Tag, ListViewItem)
        Dim p = TryCast(lvItem.Tag, Pergunta)

        LV.SelectedItem = lvItem

        Dim p1 As New JEditarCategoriaModalidade

        p1.PopulateForm(p)
        AddHandler p1.Grava, AddressOf Atualiza

        p1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletion goes through a yes/no confirmation that warns dependent questions are removed too;
    ''' on yes, ApagaPergunta receives the row's current index.
    ''' </summary>
    Private Sub ApagaLinha(sender As Object, e As EventArgs)
        Dim lvItem = TryCast(TryCast(sender, Gizmox.WebGUI.Forms.Button).Tag, ListViewItem)
        Dim p = TryCast(CType(lvItem, Component).Tag, Pergunta)

        If p.PodeSerApagado Then
            MyMsg.YN("Remover uma pergunta remove igualmente as que dela dependem." & vbCrLf & "Quer prosseguir com a eliminação?", AddressOf ApagaPergunta, lvItem.Index)
        End If
    End Sub

    ''' <summary>
    ''' The tagged question is changed directly and the whole questionnaire is persisted; the grid
    ''' is not rebuilt because the checkbox already shows the new state.
    ''' </summary>
    Private Sub AlteraEstado(sender As Object, e As EventArgs)
        Dim llogId = LogHelper.BuildKey(LogIdMenu, LogId.Ativacao)

        Dim cb = TryCast(sender, CheckBox)
        Dim nP = TryCast(cb.Tag, Pergunta)

        nP.Ativo = cb.Checked
        Log.LogService.Save(New Log.Log(llogId, Now, UserSession.Get.Nome, "Ativação foi " & If(cb.Checked, "marcada", "desmarcada") & " na pergunta '" & nP.Texto & "' do questionario '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))
        QuestionarioService.Update(q, anoLetivo)
    End Sub

    ''' <summary>
    ''' Same pattern as AlteraEstado, for the mandatory-answer flag.
    ''' </summary>
    Private Sub AlteraObrigatoriedade(sender As Object, e As EventArgs)
        Dim llogId = LogHelper.BuildKey(LogIdMenu, LogId.Obrigatoriedade)

        Dim cb = TryCast(sender, CheckBox)
        Dim nP = TryCast(cb.Tag, Pergunta)

        nP.RespostaObrigatoria = cb.Checked
        Log.LogService.Save(New Log.Log(llogId, Now, UserSession.Get.Nome, "Obrigatoriedade foi " & If(cb.Checked, "marcada", "desmarcada") & " na pergunta '" & nP.Texto & "' do questionario '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))
        QuestionarioService.Update(q, anoLetivo)
    End Sub

    ''' <summary>
    ''' Same pattern, for the flag that allows editing after approval.
    ''' </summary>
    Private Sub AlteraEditavel(sender As Object, e As EventArgs)
        Dim llogId = LogHelper.BuildKey(LogIdMenu, LogId.EdicaoPosAprovacao)

        Dim cb = TryCast(sender, CheckBox)
        Dim nP = TryCast(cb.Tag, Pergunta)

        nP.PodeSerEditadaPosAprovacao = cb.Checked
        Log.LogService.Save(New Log.Log(llogId, Now, UserSession.Get.Nome, "Edição pós aprovação foi " & If(cb.Checked, "marcada", "desmarcada") & " na pergunta '" & nP.Texto & "' do questionario '" & q.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & " por " & UserSession.Get.Nome))
        QuestionarioService.Update(q, anoLetivo)
    End Sub

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeColumns()
    End Sub


    ''' <summary>
    ''' Splits the width left over after the fixed columns, a 60-pixel scroll allowance and a
    ''' further 27 pixels equally between the question and options columns. For example, width 1000
    ''' with fixed columns totalling 400 gives (1000-60-400-27)/2 = 256.5, which CInt rounds to 256
    ''' (round half to even).
    ''' </summary>
    Public Sub ResizeColumns()
        Dim scrollOffset As Integer = 60

        Dim larguraColuna As Double = (Me.Width - scrollOffset - colObrigatorio.Width - colApagar.Width - colAtivo.Width - colEditar.Width - colEdicaoPosAprovacao.Width - colTipoResposta.Width - 27) / 2

        colPergunta.Width = CInt(larguraColuna)
        colOpcoes.Width = CInt(larguraColuna)

        LV.Update()
    End Sub

    Private Sub btConfigurar_Click(sender As Object, e As EventArgs) Handles btConfigurar.Click
        Dim lp As New JConfigurarAbreviaturas
        lp.Populate(q)
        lp.ShowDialog()
    End Sub

    Private Sub btLog_Click(sender As Object, e As EventArgs) Handles btLog.Click
        Dim l As New JLogViewer
        ' The viewer shows this menu's entries for the listed action IDs.
        l.Populate(LogIdMenu, {LogId.ApagaPergunta, LogId.Ativacao, LogId.EdicaoPosAprovacao, LogId.Obrigatoriedade, LogId.CriaPergunta, LogId.EditaPergunta, LogId.QuestionarioRecuperado}.ToList)
        l.ShowDialog()

    End Sub

    Private Sub btImpresso_Click(sender As Object, e As EventArgs) Handles btImpresso.Click
        ' The printout is chosen by questionnaire ID; any questionnaire other than Proposta or
        ' AutoAvaliacao gets the participants' evaluation PDF.
        Select Case q.ID
            Case Questionarios.Proposta.ID
                SendFile(New GenerateProposta().Build(ImpressoesHelper.TipoDoc.PDF, False), "proposta.pdf", InovarMais.Core.Shared.DownloadContentType.Pdf)
            Case Questionarios.AutoAvaliacao.ID
                SendFile(New GenerateAvaliacao().Build(ImpressoesHelper.TipoDoc.PDF), "avaliacao.pdf", InovarMais.Core.Shared.DownloadContentType.Pdf)
            Case Else
                SendFile(New GenerateAvalParticipantes().Build(ImpressoesHelper.TipoDoc.PDF), "avaliacao_participantes.pdf", InovarMais.Core.Shared.DownloadContentType.Pdf)
        End Select

    End Sub

End Class
