' Lets the user edit the classes of the session's selected school year in a grid. Populate loads
' those classes and fills the year, school and user dropdown columns, then FillGrid adds one row
' per class and stores the Turma object in the row's Tag. Cell edits write straight into that
' object. The add button puts a new unsaved Turma at the top. Saving checks the whole in-memory
' list before saving each class, while deletion goes to the service at once. lTurmas and the grid
' rows must stay in step, because highlighting and deletion find classes through the row Tags.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices.Anos
Imports PAAServices.Escolas
Imports PAAServices.Momentos
Imports PAAServices.Professores
Imports PAAServices.Turmas
Imports PAAServices.Utilizadores

Public Class MenuUniversoEscolar
    Implements ImMenu
    ''' <summary>
    ''' Working list of classes; every grid row's Tag points to one of its elements, and Populate
    ''' replaces it wholesale.
    ''' </summary>
    Dim lTurmas As List(Of Turma)
    Dim turmaSelecionada As Turma
    ''' <summary>
    ''' IDs offered in the user column, rebuilt by FillCbxUtilizadores; FillGrid shows 0 for any
    ''' assigned user not in this list.
    ''' </summary>
    Dim lIdUtilizador As New List(Of Integer)

    Public Sub Populate() Implements ImMenu.Populate
        btSinc.Visible = AppSession.temAluno OrElse AppSession.temProfissional OrElse AppSession.temRecorrente

        ' With year 0 the control is disabled and nothing is reloaded, so lTurmas keeps whatever
        ' an earlier call loaded.
        If UserSession.Get.AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
        Else
            Me.Enabled = True
            Me.lTurmas = (From x In TurmaService.Get(UserSession.Get.AnoLetivo) Order By x.Ano.OrdemDeVisualizacao Select x).ToList()
            ' The dropdown sources are filled before FillGrid adds rows whose cells hold their
            ' keys.
            Me.FillCbxAno()
            Me.FillCbxEscola()
            FillCbxUtilizadores()

            dgtEditar.SetBtEditTemplate()
            dgtApagar.SetBtDeleteTemplate()

            ckbDatas.Visible = AppSession.temAluno
            ' Ticked by default only when temAluno is set and the year has no moments yet.
            ckbDatas.Checked = AppSession.temAluno AndAlso Not MomentosService.Get(UserSession.Get.AnoLetivo).Any()

            FillGrid()
            Me.ResizeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Builds a key/value table that starts with the 0 placeholder, then holds only users that have
    ''' an entry in PerfisUtilizadores, sorted by display text.
    ''' </summary>
    Private Sub FillCbxUtilizadores()
        Dim lDataSource As New List(Of Tuple(Of Integer, String))()
        lIdUtilizador = New List(Of Integer)()

        Dim table = New DataTable()
        table.SetStructure()
        table.Rows.Add(0, "<Utilizador>")

        Dim lisUsersPAa = PerfisUtilizadores.Get()


        For Each ut In UtilizadorService.Get()
            If lisUsersPAa.Find(Function(f) f.IDUtilizador = ut.ID) Is Nothing Then Continue For
            Dim userFullname As String = UserNameCache.GetUserFullName(ut.ID)
            ' The cached full name is used unless it is empty and the login name is not "admin" in
            ' any case; then the login name is used. A user named "Admin" with no cached full name
            ' therefore shows an empty label.
            Dim value As String = If((userFullname = "") AndAlso (ut.Nome.ToLower() <> "admin"), ut.Nome, userFullname)
            lDataSource.Add(Tuple.Create(ut.ID, value))
            lIdUtilizador.Add(ut.ID)
        Next

        ' Only the collected users are sorted, so the placeholder row stays first.
        lDataSource.OrderBy(Function(x) x.Item2).ToList().ForEach(Sub(x) table.Rows.Add(x.Item1, x.Item2))

        dgtDT.SetDataSource(table, "Key", "Value")
        dgtDT.TrySetAutoDropDownWidth()
    End Sub


    Private Sub FillGrid()
        DG.Rows.Clear()
        For Each t In lTurmas
            Dim idEscola As Integer = 0
            If t.Escola IsNot Nothing Then
                idEscola = t.Escola.Id
            End If
            ' Cells in order: alert, year ID, name, school ID (0 when there is no school),
            ' students as "Processo - Nome" joined by commas (for example "12 - Ana,15 - Rui"),
            ' and the user ID.
            DG.Rows.Add("", t.Ano.ID, t.Nome, idEscola, String.Join(",", (From a In t.Alunos Select a.Processo & " - " & a.Nome)), If(lIdUtilizador.Contains(t.IdUtilizadorDT), t.IdUtilizadorDT, 0))
            DG.LastRow.Tag = t
        Next
    End Sub

    Private Sub FillCbxAno()
        Dim table = New DataTable()
        table.SetStructure()
        table.Rows.Add(0, "<Ano>")
        Level.All.OrderBy(Function(y) y.OrdemDeVisualizacao).ToList().ForEach(Sub(x) table.Rows.Add(x.ID, x.NomeLongo))
        dgtAno.SetDataSource(table, "Key", "Value")
        dgtAno.TrySetAutoDropDownWidth()
    End Sub

    Private Sub FillCbxEscola()
        Dim table = New DataTable()
        table.SetStructure()
        table.Rows.Add(0, "<Escola>")
        Dim e = EscolaService.Get()
        e.ToList().ForEach(Sub(x) table.Rows.Add(x.Id, x.Nome))
        dgtEscola.SetDataSource(table, "Key", "Value")
        dgtEscola.TrySetAutoDropDownWidth()
    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        ' Zero keys make the dropdown cells show their placeholders until the user picks values.
        DG.Rows.Add("", 0, "", 0, "", 0)
        Dim newT As New Turma() With {.AnoLetivo = UserSession.Get.AnoLetivo, .Alunos = New List(Of AlunoNaTurma), .Escola = New Escola}
        Me.lTurmas.Add(newT)
        DG.LastRow.Tag = newT
        ' The row moves to the top, but the Turma is appended to the end of lTurmas, so a later
        ' FillGrid shows it last.
        DG.MoveRow(DG.LastRow.Index, 0)
    End Sub

    Private Sub DGVCorpoEducativo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        If e.RowIndex >= 0 Then
            ' Set on every cell click; UpdateListDeAlunos relies on it when the students dialog
            ' reports back.
            turmaSelecionada = TryCast(DG.Rows(e.RowIndex).Tag, Turma)

            If dgtEditar.Index = e.ColumnIndex Then
                Dim jAA As New JAdicionarAlunos
                jAA.PopulateForm(turmaSelecionada)
                AddHandler jAA.AtualizaAluno, AddressOf Me.UpdateListDeAlunos
                jAA.ShowDialog()
            ElseIf dgtApagar.Index = e.ColumnIndex Then
                ' The row index is passed with the deleting lambda, so the row is removed only
                ' through the confirmation callback.
                MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription(), Sub(indexLinhaToDel) Me.ApagaTurma(indexLinhaToDel), e.RowIndex)
            End If
        End If
    End Sub

    Private Sub UpdateListDeAlunos(l As List(Of AlunoNaTurma))
        turmaSelecionada.Alunos = l

        ' Rebuilds every row from lTurmas, which also reorders rows to match the list.
        FillGrid()
    End Sub

    ''' <summary>
    ''' Copies the edited cell value into the tagged Turma. For year and school, choosing the 0
    ''' placeholder leaves the previous value in place; for the user column, 0 is stored.
    ''' </summary>
    Private Sub DGVCorpoEducativo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellEndEdit
        If e.RowIndex >= 0 Then
            Dim row = DG.Rows(e.RowIndex)
            Dim turma = TryCast(row.Tag, Turma)
            Dim cell = row.Cells(e.ColumnIndex)
            Dim t As String = cell.Value

            If dgtAno.Index = e.ColumnIndex Then
                If CInt(t) <> 0 Then
                    turma.Ano = Level.GetLevelByID(CInt(t))
                End If
            ElseIf dgtTurma.Index = e.ColumnIndex Then
                turma.Nome = t
            ElseIf dgtEscola.Index = e.ColumnIndex Then
                If CInt(t) <> 0 Then
                    ' If no school has that ID, FirstOrDefault gives Nothing, which the school
                    ' check in btnGuardar_Click then flags.
                    turma.Escola = EscolaService.Get.FirstOrDefault(Function(x) x.Id = CInt(t))
                End If
            ElseIf dgtDT.Index = e.ColumnIndex Then
                turma.IdUtilizadorDT = CInt(t)
            End If
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Clears earlier highlights so that only the current failure shows.
        ResetCores()
        ' VAlidações

        Dim noAno = Me.lTurmas.Where(Function(x) x.Ano.ID = 0)
        ' The checks run in order; the first failing rule highlights its rows and returns, so
        ' nothing is saved.
        If noAno.Count > 0 Then
            MyMsg.W("Existem turmas com anos vazios")
            MarcaLinhaComProblemas(noAno)
            Return
        End If

        Dim noName = Me.lTurmas.Where(Function(x) x.Nome Is Nothing OrElse x.Nome.Trim() = "")
        If noName.Count > 0 Then
            MyMsg.W("Existem turmas sem nome")
            MarcaLinhaComProblemas(noName)
            Return
        End If

        Dim noEscola = Me.lTurmas.Where(Function(x) x.Escola Is Nothing OrElse x.Escola.Id = 0)
        If noEscola.Count > 0 Then
            MyMsg.W("Existem turmas com escolas vazias")
            MarcaLinhaComProblemas(noEscola)
            Return
        End If

        ' Groups by a key of school year, year ID, name and school ID, and marks every member of
        ' any group with more than one class. Two classes with year 5, name "A" and school 3 are
        ' both flagged, but "A" and "a" count as different names.
        Dim repeated = (From x In Me.lTurmas Group By Valor = "{0}#{1}#{2}#{3}".FormatWith(x.AnoLetivo, x.Ano.ID, x.Nome, x.Escola.Id) Into Ocurrencias = Group).Where(Function(x) x.Ocurrencias.Count > 1).SelectMany(Function(x) x.Ocurrencias).ToList()
        If repeated.Count > 0 Then
            MyMsg.W("Existem turmas com nomes repetidos")
            MarcaLinhaComProblemas(repeated)
            Return
        End If

        'SAVE
        For Each t In Me.lTurmas
            ' Every class in the list is saved, edited or not.
            TurmaService.Save(t)
        Next
    End Sub

    ''' <summary>
    ''' Matches rows to the given classes through each row's tagged Turma and turns their alert cell
    ''' pink.
    ''' </summary>
    Private Sub MarcaLinhaComProblemas(l As IEnumerable(Of Turma))
        For Each r As DataGridViewRow In DG.Rows
            Dim turma = TryCast(r.Tag, Turma)
            If l.Contains(turma) Then
                r.Cells(dgtAlert.Index).Style.BackColor = Drawing.Color.DeepPink
                r.Cells(dgtAlert.Index).Style.SelectionBackColor = Drawing.Color.DeepPink
            End If
        Next
    End Sub

    Private Sub ResetCores()
        For Each r As DataGridViewRow In DG.Rows
            r.Cells(dgtAlert.Index).Style.BackColor = Drawing.Color.White
            r.Cells(dgtAlert.Index).Style.SelectionBackColor = Drawing.Color.FromArgb(237, 237, 237)
        Next
    End Sub

    ''' <summary>
    ''' Removes the row, the list entry and the stored class at once, without waiting for the save
    ''' button.
    ''' </summary>
    Private Sub ApagaTurma(indexLinha As Integer)
        Dim row = DG.Rows(indexLinha)
        Dim turma = TryCast(row.Tag, Turma)
        DG.Rows.Remove(row)
        Me.lTurmas.Remove(turma)
        TurmaService.Delete(turma)
    End Sub

    Private Sub btnEscolas_Click(sender As Object, e As EventArgs) Handles btnEscolas.Click
        Dim jEscolas As New JGerirEscolas()
        jEscolas.PopulateForm()
        ' Populate reloads lTurmas from the service when schools change, so unsaved grid edits are
        ' lost.
        AddHandler jEscolas.AtualizouEscolas, AddressOf Populate
        jEscolas.ShowDialog()
    End Sub

    Private Sub btSinc_Click(sender As Object, e As EventArgs) Handles btSinc.Click
        ' Syncs classes and students, then keywords, then reloads, which also drops unsaved edits.
        PAAServices.Turmas.TurmaService.SincTurmasEAlunos(UserSession.Get.AnoLetivo, AppSession.temAluno, AppSession.temProfissional, AppSession.temRecorrente, AppSession.temEFA, ckbDatas.Checked)
        UserKeyWordService.Sinc(UserSession.Get.AnoLetivo, AppSession.temAluno, AppSession.temProfissional, AppSession.temRecorrente, AppSession.temEFA)
        Populate()
    End Sub

    Private Sub DG_Resize(sender As Object, e As EventArgs) Handles DG.Resize
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' The students column gets the width left after the other columns and a 60-pixel margin. For
    ''' example, a width of 1000 with 600 used by the other columns gives 340. Page size is (height
    ''' − 46) / 23: a height of 500 gives 19.74, which CInt rounds to 20.
    ''' </summary>
    Public Sub ResizeColumns()
        Dim tamanhoEdit As Integer = 60
        Dim dif As Integer = Me.Width - tamanhoEdit - dgtAlert.Width - dgtAno.Width - dgtApagar.Width - dgtEditar.Width - dgtEscola.Width - dgtScroll.Width - dgtTurma.Width - dgtDT.Width

        dgtAlunos.Width = dif
        DG.Update()

        Dim lPPP = CDbl((DG.Height - 46)) / CDbl(23)
        DG.ItemsPerPage = CInt(lPPP)
    End Sub

    Private Sub btImpExcel_Click(sender As Object, e As EventArgs) Handles btImpExcel.Click
        ' The import dialog is chosen by the session's ProgramaMadeira flag.
        If UserSession.Get().ProgramaMadeira Then
            Using jImpMadeira As New JImportacaoMadeira()
                jImpMadeira.Popuate()
                jImpMadeira.ShowDialog()
            End Using
        Else
            Using jImp As New JImportacao()
                jImp.Popuate()
                jImp.ShowDialog()
            End Using
        End If
    End Sub

    Private Sub btOpenPicker_Click(sender As Object, e As EventArgs) Handles btOpenPicker.Click
        ' Years before 2019 open the old dialog with the whole plan; later years pass only the
        ' plan's school year.
        If UserSession.Get().AnoLetivo < 2019 Then
            Using jPeriodos As New JConfigPeriodosOld
                jPeriodos.Populate(UserSession.Get().currentPlano)
                jPeriodos.ShowDialog()
            End Using
        Else
            Using jPeriodos As New JConfigPeriodos
                jPeriodos.Populate(UserSession.Get().currentPlano.AnoLetivo)
                jPeriodos.ShowDialog()
            End Using
        End If
    End Sub

End Class
