' Shows the multi-year activities from one school year's plan that have not yet been recovered
' into another year's plan. PopulateForm stores both years, sets the title and calls Fill, which
' rebuilds the list with a hidden recovery panel per activity. When a panel reports a recovery,
' the row is dropped and the list rebuilt. Clicking a row toggles its panel and bolds it.
Imports System.Drawing
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core
Imports InovarMais.Core.Web
Imports PAAServices.PlanosAnuais

Public Class JRecuperaPlurianuais
    Inherits FormBase
    Dim anoLetivo As Integer
    Dim anoLetivoToSeach As Integer

    Public Sub PopulateForm(anoLetivo As Integer, anoLetivoToSeach As Integer)
        Me.anoLetivo = anoLetivo
        Me.anoLetivoToSeach = anoLetivoToSeach

        ' Numeric + binds tighter than &, so 2023 and 2022 give "Plano de 2023/2024 (... plano de
        ' 2022/2023)".
        Me.Text = "Plano de " & anoLetivo & "/" & anoLetivo + 1 & " (recuperação de atividades plurianuais do plano de " & anoLetivoToSeach & "/" & anoLetivoToSeach + 1 & ")"
        Fill()
    End Sub

    Private Sub Fill()
        LV.Items.Clear()

        Dim atividadesJaRecuperadas As List(Of PropostaPlurianualRecuperada) = PlanoAnualService.GetAtividadesRecuperadas(Me.anoLetivo)

        ' Ids of source activities already recovered into this year; any activity whose Id appears
        ' here is skipped.
        Dim idRecuperadas As IEnumerable(Of Integer) = atividadesJaRecuperadas.Select(Function(x) x.IdAtividadeOrigem)


        For Each a As PAAServices.Atividades.Atividade In PAAServices.Atividades.AtividadeService.GetPlurianualActivities(Me.anoLetivoToSeach)

            If Not idRecuperadas.Contains(a.Id) Then


                Dim ctrAtividade As New ctrlRecuperacaoAtividade With {
                    .Visible = False
                }

                Dim turmas As String

                turmas = String.Join("; ", a.Turmas.Select(Function(x) x.Ano.NomeReduzido & " " & x.Nome))

                If a.Alunos.Count > 0 Then
                    ' Separator only when classes came first, so a students-only list does not
                    ' start with "; ".
                    If turmas.Length > 0 Then turmas += "; "
                    turmas += String.Join("; ", a.Alunos)
                End If

                Dim fullName As String = PAAServices.Utilizadores.UserNameCache.GetUserFullName(a.IDUtilizador)
                ' Falls back to the name stored on the activity when the cache returns nothing.
                If String.IsNullOrEmpty(fullName) Then
                    fullName = a.NomeUtilizador
                End If


                Dim item As New ListViewItem

                item = LV.Items.Add(ctrAtividade, a.Nome)
                item.SubItems.Add(fullName)
                item.SubItems.Add(String.Join("; ", a.Datas))
                item.SubItems.Add(turmas)
                item.Tag = a

                ' Runs after Add because the row index only exists then; the panel hands it back
                ' when it raises AtividadeRecuperada.
                ctrAtividade.Populate(a, item.Index, anoLetivo)
                AddHandler ctrAtividade.AtividadeRecuperada, AddressOf RemoveJaRecuperaERegista

            End If
        Next

    End Sub

    Private Sub RemoveJaRecuperaERegista(index As Integer)
        LV.Items.Remove(LV.Items(index))
        ' Fill clears and requeries, so the list again excludes everything now recovered.
        Fill()
    End Sub

    Private Sub LV_Click(sender As Object, e As System.EventArgs) Handles LV.Click
        If LV.SelectedIndex >= 0 Then
            Dim lvi As ListViewItem = LV.Items(LV.SelectedIndex)
            Dim ctrAtividade As ctrlRecuperacaoAtividade = TryCast(TryCast(lvi, ListViewPanelItem).Panel, ctrlRecuperacaoAtividade)

            ' Read before the loop hides every panel, so clicking the open row closes it instead
            ' of reopening it.
            Dim visible As Boolean = Not ctrAtividade.Visible

            For Each a As Object In LV.Items
                TryCast(TryCast(a, ListViewPanelItem).Panel, ctrlRecuperacaoAtividade).Visible = False
                CType(a, ListViewItem).Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            Next

            ctrAtividade.Visible = visible

            If ctrAtividade.Visible Then
                lvi.Font = New Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            Else
                lvi.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

            End If

        End If
    End Sub

End Class
