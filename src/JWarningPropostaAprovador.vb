' Shows two grids side by side, approved activities in DG and proposed ones in DGPropostas, each
' with text boxes that filter by class and by student. Populate must run first: it stores the full
' lists and the lists each grid shows, sizes the columns, then fills both grids. Typing in a
' filter box or pressing a search button rebuilds that grid's shown list from its full list and
' refills the grid. The approve button closes the form and raises Aprovar with the index given to
' Populate.
Imports Gizmox.WebGUI.Forms
Imports Nancy
Imports PAAServices.Utilizadores
Imports PAAServices.Atividades
Imports PAAServices.Turmas
Imports InovarMais.Core.Web.Extensions.UI.DataGrids
Imports InovarMais.Core.Extensions

Public Class JWarningPropostaAprovador
    Inherits InovarMais.Core.Web.FormBase

    ''' <summary>
    ''' The plain lists hold everything passed to Populate; the Filtrada lists hold what the grids
    ''' show. Filters always start again from the plain list, so clearing a box brings every row
    ''' back.
    ''' </summary>
    Private Dim lAprovadas As New List(Of PAAServices.Atividades.Atividade)
    Private Dim lAprovadasFiltrada As New List(Of PAAServices.Atividades.Atividade)
    Private Dim lPropostas As New List(Of PAAServices.Atividades.Atividade)
    Private Dim lPropostasFiltrada As New List(Of PAAServices.Atividades.Atividade)
    ''' <summary>
    ''' Stored by Populate and handed back unchanged through Aprovar.
    ''' </summary>
    Private Dim _rIndex As Integer
    Public Event Aprovar(i As Integer)

    Public Sub Populate(lAprovadas As List(Of PAAServices.Atividades.Atividade), lPropostas As List(Of PAAServices.Atividades.Atividade), rIndex As Integer)

        Me.lAprovadas = lAprovadas
        lAprovadasFiltrada = lAprovadas.DeepClone
        Me.lPropostas = lPropostas
        lPropostasFiltrada = lPropostas.DeepClone
        _rIndex = rIndex
        ' Columns are sized before the fills, so rows are added to grids whose widths are already
        ' set.
        BuildDesign()
        FillAprovadas()
        FillPropostas()
    End Sub


    Private Sub FillAprovadas()

        DG.Clear()

        For Each atividade In lAprovadasFiltrada
            ' Classes are sorted by year display order and shown as year short name, a space, then
            ' class name, e.g. year "7" and class "A" give "7 A".
            Dim tLinha = atividade.Turmas().OrderBy(Function(x) x.Ano.OrdemDeVisualizacao).Select( _
                    Function(x) x.Ano.NomeReduzido + " " + x.Nome)


            ' Values are added in the same order as the grid columns: name, audience descriptions,
            ' classes, students and dates, each joined with "; ".
            DG.Rows.Add(atividade.Nome, _
                                String.Join("; ", atividade.PublicoAlvo.Select(Function(x) x.GetDescription)), _
                                String.Join("; ", tLinha), _
                                String.Join("; ", atividade.Alunos), _
                                String.Join("; ", atividade.Datas))
            DG.LastRow.Tag = lAprovadas
        Next

    End Sub


    Private Sub FillPropostas()

        DGPropostas.Clear()

        For Each atividade In lPropostasFiltrada
            Dim tLinha = atividade.Turmas().OrderBy(Function(x) x.Ano.OrdemDeVisualizacao).Select(
                    Function(x) x.Ano.NomeReduzido + " " + x.Nome)


            DGPropostas.Rows.Add(atividade.Nome, _
                    String.Join("; ", atividade.PublicoAlvo.Select(Function(x) x.GetDescription)), _
                    String.Join("; ", tLinha), _
                    String.Join("; ", atividade.Alunos), _
                    String.Join("; ", atividade.Datas))
            DGPropostas.LastRow.Tag = lAprovadas
        Next

    End Sub

    Private Sub BuildDesign()

        dgtAtividade.Width = 200
        dgtPublico.Width = 100
        dgtScroll.Width = 18
        dgtAtividadeP.Width = 200
        dgtPublicoP.Width = 100
        dgtScrollP.Width = 18
        ' Space left after the fixed columns is split three ways, e.g. a 918-wide grid leaves
        ' 918-200-100-18 = 600, so each column gets 200. The Double from / is rounded when
        ' assigned to Width.
        Dim w = DG.Width - dgtAtividade.Width - dgtPublico.Width - dgtScroll.Width
        Dim width = w / 3
        dgtAlunos.Width = width
        dgtTurma.Width = width
        dgtDatas.Width = width
        dgtAlunosP.Width = width
        dgtTurmasP.Width = width
        dgtDatasP.Width = width
        txtAlunos.Width = width
        txtTurmas.Width = width
        txtAlunosP.Width = width
        txtTurmasP.Width = width
        ' Places each filter box directly above its column: class filter after the activity and
        ' audience columns, student filter one column further.
        txtTurmas.Left = DG.Left + dgtAtividade.Width + dgtPublico.Width
        txtAlunos.Left = DG.Left + dgtAtividade.Width + dgtPublico.Width + dgtAlunos.Width
        txtTurmasP.Left = DGPropostas.Left + dgtAtividadeP.Width + dgtPublicoP.Width
        txtAlunosP.Left = DGPropostas.Left + dgtAtividadeP.Width + dgtPublicoP.Width + dgtAlunosP.Width

        ' The validator profile sees the same button labelled "Validar".
        If UserSession.Get.currentProfile.ID = Perfil.Validador.ID Then
            btAprovar.Text = "Validar"
        End If

        DG.Update()
        DGPropostas.Update()

    End Sub

    Private Sub txtTurmas_TextChanged(sender As Object, e As EventArgs) Handles txtTurmas.TextChanged
        FiltraAprovadas()
    End Sub

    Private Sub txtAlunos_TextChanged(sender As Object, e As EventArgs) Handles txtAlunos.TextChanged
        FiltraAprovadas()
    End Sub

    Private Sub FiltraAprovadas()


        Dim l = lAprovadas.DeepClone

        If txtTurmas.Text <> "" Then
            ' Trimmed text is matched case-sensitively against all of an activity's classes joined
            ' with "; ". Text that is only spaces passes the check, trims to empty and keeps every
            ' row.
            l.RemoveAll(Function(x) String.Join("; ", x.Turmas.Select(Function(a) a.Ano.NomeReduzido + " " + a.Nome)).Contains(txtTurmas.Text.Trim) = False)
        End If

        If txtAlunos.Text <> "" Then
            ' Same substring rule, applied to the joined student names.
            l.RemoveAll(Function(x) String.Join("; ", x.Alunos).Contains(txtAlunos.Text.Trim) = False)
        End If

        lAprovadasFiltrada = l
        FillAprovadas()

    End Sub

    Private Sub txtTurmasP_TextChanged(sender As Object, e As EventArgs) Handles txtTurmasP.TextChanged
        FiltraPropostas()
    End Sub

    Private Sub txtAlunosP_TextChanged(sender As Object, e As EventArgs) Handles txtAlunosP.TextChanged
        FiltraPropostas()
    End Sub

    Private Sub FiltraPropostas()


        ' Same steps as FiltraAprovadas, using the proposal list and its boxes.
        Dim l = lPropostas.DeepClone

        If txtTurmasP.Text <> "" Then
            l.RemoveAll(Function(x) String.Join("; ", x.Turmas.Select(Function(a) a.Ano.NomeReduzido + " " + a.Nome)).Contains(txtTurmasP.Text.Trim) = False)
        End If

        If txtAlunosP.Text <> "" Then
            l.RemoveAll(Function(x) String.Join("; ", x.Alunos).Contains(txtAlunosP.Text.Trim) = False)
        End If

        lPropostasFiltrada = l
        FillPropostas()

    End Sub

    Private Sub btAprovar_Click(sender As Object, e As EventArgs) Handles btAprovar.Click
        ' The form is closed and disposed before the event fires, and the listener gets only the
        ' stored index.
        Me.Close()
        Me.Dispose()
        RaiseEvent Aprovar(_rIndex)
    End Sub

    ''' <summary>
    ''' Runs the same filter as typing, on demand.
    ''' </summary>
    Private Sub btPesquisaP_Click(sender As Object, e As EventArgs) Handles btPesquisaP.Click
        FiltraPropostas()
    End Sub

    Private Sub btPesquisa_Click(sender As Object, e As EventArgs) Handles btPesquisa.Click
        FiltraAprovadas()
    End Sub
End Class
