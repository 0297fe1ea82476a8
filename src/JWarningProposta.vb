' Shows activities in a grid with their audiences, classes and students, and narrows the list by
' class or student text. Populate keeps the full list, sizes the columns and fills the grid. Each
' search-box change, or the search button, rebuilds the filtered list from the full one and
' refills the grid.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI

Public Class JWarningProposta

#Region "Eventos"

    Public Event Adiciona()

#End Region

#Region "Atributos"

    ''' <summary>
    ''' Filtering starts from this full list on every pass, so clearing a box widens the results
    ''' again.
    ''' </summary>
    Private lAtividades As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade)
    Private lAtividadesFiltrada As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade)

#End Region

#Region "Propriedades"

#End Region

#Region "Construtores"

#End Region

#Region "Metodos"

#Region "Private"

    ''' <summary>
    ''' Classes are sorted by their year's display order and shown as year short name plus class
    ''' name. The row's Tag keeps the activity.
    ''' </summary>
    Private Sub FillData()
        DataGrids.Clear(DG)
        For Each ENT As PAAServices.Atividades.Atividade In lAtividadesFiltrada

            Dim strTurmas As IEnumerable(Of String) = (From x As PAAServices.Turmas.Turma In ENT.Turmas()
                                                       Order By x.Ano.OrdemDeVisualizacao
                                                       Select x.Ano.NomeReduzido & " " & x.Nome)

            DG.Rows.Add({ENT.Nome(),
                         String.Join("; ", (From x As PAAServices.Atividades.Publico In ENT.PublicoAlvo() Select x.GetDescription())),
             String.Join("; ", strTurmas),
             String.Join("; ", ENT.Alunos())
                        })

            LastRow(DG).Tag = ENT

        Next
    End Sub

    ''' <summary>
    ''' After the fixed widths, the rest is split three ways; e.g. a 618-wide grid gives
    ''' (618-200-100-18)/3 = 100 per column.
    ''' </summary>
    Private Sub BuildDesign()

        dgtAtividade.Width = 200
        dgtPublico.Width = 100
        dgtScroll.Width = 18
        Dim intW As Double = (DG.Width - dgtAtividade.Width - dgtPublico.Width - dgtScroll.Width) / 3

        dgtAlunos.Width = intW
        dgtTurma.Width = intW
        dgtDatas.Width = intW
        txtAlunos.Width = intW
        txtTurmas.Width = intW

        txtTurmas.Left = (DG.Left + dgtAtividade.Width) + dgtPublico.Width
        txtAlunos.Left = (DG.Left + dgtAtividade.Width) + dgtPublico.Width + dgtAlunos.Width

        DG.Update()
    End Sub

#Region "Pesquisa"

    Private Sub txtTurmas_TextChanged(sender As Object, e As EventArgs) Handles txtTurmas.TextChanged
        Filtra()
    End Sub
    Private Sub txtAlunos_TextChanged(sender As Object, e As EventArgs) Handles txtAlunos.TextChanged
        Filtra()
    End Sub
    ''' <summary>
    ''' Both filters apply together as case-sensitive substring tests. Classes "5 A; 6 B" match "6
    ''' B" but not "6 b". Text of only spaces trims to "", which every entry contains, so nothing is
    ''' removed.
    ''' </summary>
    Private Sub Filtra()

        Dim lAtividadeFiltra = InovarMais.Core.Extensions.Objects.DeepClone(lAtividades)

        If txtTurmas.Text <> "" Then
            lAtividadeFiltra.RemoveAll(
            Function(x) Not String.Join("; ", x.Turmas(
                        ).Select(Function(f) f.Ano.NomeReduzido & " " & f.Nome
                        )).Contains(txtTurmas.Text.Trim()))
        End If

        If txtAlunos.Text <> "" Then
            lAtividadeFiltra.RemoveAll(
                Function(x) Not String.Join("; ", x.Alunos()).Contains(txtAlunos.Text.Trim()))
        End If

        lAtividadesFiltrada = lAtividadeFiltra
        FillData()

    End Sub

#End Region

#End Region

#Region "Public"

    ''' <summary>
    ''' Stores the caller's list itself, not a copy, and shows every activity unfiltered.
    ''' </summary>
    Public Sub Populate(lAtividades As List(Of PAAServices.Atividades.Atividade))
        Me.lAtividades = lAtividades
        lAtividadesFiltrada = lAtividades.DeepClone()
        BuildDesign()
        FillData()
    End Sub

#End Region

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Adiciona is raised only after the form is closed and disposed.
    ''' </summary>
    Private Sub btAdd_Click(sender As Object, e As EventArgs) Handles btAdd.Click
        Me.Close()
        Me.Dispose()
        RaiseEvent Adiciona()
    End Sub

#End Region

    Private Sub btPesquisa_Click(sender As Object, e As EventArgs) Handles btPesquisa.Click
        Filtra()
    End Sub
End Class
