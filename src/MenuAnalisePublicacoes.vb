' Shows the published attachments of the current plan in a grid and, below it, a chart menu docked
' into panel PA. Populate sizes the columns first; if no school year is selected it warns the user
' and disables the control, otherwise it fills the grid and builds the chart menu. Each grid row
' keeps its AnexoPlano in Tag, which the double-click handler reads to send that file for
' download.
Imports PAAServices
Imports PAAServices.PlanosAnuais
Imports InovarMais.Core
Imports Gizmox.WebGUI.Forms

Public Class MenuAnalisePublicacoes
    Implements ImMenu

    Public Sub Populate() Implements ImMenu.Populate
        ColumnSizes()
        ' A year of zero counts as none selected, so neither the grid nor the chart is loaded.
        If UserSession.Get().AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
        Else
            Me.Enabled = True
            PreencheDocumentos()
            Dim LTR As New MenuGraficosPublicacoes
            LTR.Dock = DockStyle.Fill
            LTR.Populate()
            PA.Controls.Add(LTR)
        End If

    End Sub

    Private Sub PreencheDocumentos()

        InovarMais.Core.Web.Extensions.UI.DataGrids.Clear(DG)

        For Each d As AnexoPlano In PlanoAnualService.GetAnexosPlano(UserSession.Get().currentPlano.Id)

            If d.rPublicacao.Publicar Then
                DG.Rows.Add(d.rFicheiro.Nome, d.rFicheiro.Descricao, d.rPublicacao.DataPublicacao)
                ' Tag is what the double-click handler casts back to AnexoPlano.
                DG.LastRow().Tag = d
            End If
        Next

    End Sub

    Private Sub ColumnSizes()
        ' The description column takes whatever width remains, e.g. 800 − 40 − 200 − 100 − 20 =
        ' 440.
        Dim greeds As Integer = 2 * 20
        Dim tamCell As Integer = Width - greeds

        tamCell = tamCell - dgtDocumento.Width
        tamCell = tamCell - dgtData.Width
        tamCell = tamCell - dgtScroll.Width

        dgtDescricao.Width = tamCell
    End Sub

    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If Not InovarMais.Core.Web.Extensions.UI.DataGrids.SkipCellClick(DG, e) Then
            Dim vm As AnexoPlano = DG.CurrentRow.Tag
            SendFile(vm.rFicheiro.Conteudo, vm.rFicheiro.Nome, InovarMais.Core.Shared.DownloadContentType.Default)
        End If

    End Sub

End Class
