' Shows the user's activities in a grid with one column per active question, fills the cells with
' each activity's answers, and offers an evaluation button per row. Populate stops and disables
' the control when no academic year is selected. Otherwise it creates a new view model, rebuilds
' the columns, sets the button template and fills the rows, in that order. Column visibility is
' saved under the control's Name, and it is read back on the next rebuild. Clicking a row either
' opens the evaluation questionnaire or publishes a show-details message on the bus.
Imports InovarMais.Core.Web
Imports InovarMais.Core.Extensions
Imports PAAServices.Questionarios
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Atividades
Imports Relatorios.BO
Imports Gizmox.WebGUI.Forms


Public Class MenuResposta
    Inherits UserControlBase
    Implements ImMenu

    Dim vm As MenuRespostaVM

#Region "Methods"

    ''' <summary>
    ''' Removes only the columns with non-blank headers, so the blank-header fixed columns such as
    ''' the evaluation button survive each rebuild.
    ''' </summary>
    Private Sub BuildDesign()
        DG.Rows.Clear()

        Dim colsRemove As New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In DG.Columns
            If col.HeaderText.Trim <> "" Then
                colsRemove.Add(col)
            End If
        Next

        For Each col In colsRemove
            DG.Columns.Remove(col)
        Next

        Dim abreviaturas = AbreviaturasQuestionarioServices.HashAbreviaturas
        Dim columnVisibilidade = vm.GetVisibilidade(Me.Name)
        ' Columns are added in descending Ordem, each at DisplayIndex 0, so the last one added
        ' ends up leftmost and the grid reads in ascending Ordem.
        For Each per In vm.GetColumnsHash.OrderByDescending(Function(x) x.Ordem)
            If Not per.Ativo Then Continue For

            ' The header falls back to the question text when there is no abbreviation or it is
            ' blank, and the full text always goes in the tooltip.
            Dim Abreviatura = abreviaturas.Try(per.ID, New AbreviaturasQuestionario With {.Id = 0, .IdQuestao = per.ID, .Designacao = per.Texto}).Designacao
            If Abreviatura Is Nothing OrElse Abreviatura.Trim = "" Then
                Abreviatura = per.Texto
            End If

            Dim c As New DataGridViewTextBoxColumn

            c.HeaderText = Abreviatura
            c.Name = per.ID
            c.ReadOnly = True
            ' A column with no saved visibility entry starts visible.
            c.Visible = columnVisibilidade.Try(per.ID, True)

            c.ToolTipText = per.Texto

            c.DisplayIndex = 0
            c.DefaultCellStyle = New DataGridViewCellStyle()
            DG.Columns.Add(c)
        Next

        ResizeColumns()
    End Sub

    Public Sub Populate() Implements ImMenu.Populate
        Dim us = UserSession.Get()

        If us.AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Enabled = False
            Exit Sub
        End If
        Enabled = True


        vm = New MenuRespostaVM()
        BuildDesign()
        SetBtAvaliacaoTemplate(funcAvaliar)
        FillGrid()

    End Sub

    ''' <summary>
    ''' Relies on BuildDesign having run, because each cell's answer is looked up by the column
    ''' name, which is the question ID.
    ''' </summary>
    Private Sub FillGrid()
        ResizeColumns()
        DG.Rows.Clear()

        For Each row In vm.GetAwsomeData()
            Dim rowdata As New List(Of Object)

            For Each col As DataGridViewColumn In DG.Columns
                ' Blank-header fixed columns get Nothing, which keeps the value array aligned with
                ' the column order.
                If col.HeaderText.Trim = "" Then
                    rowdata.Add(Nothing)
                Else
                    rowdata.Add(row.GetAnswer(col.Name))
                End If
            Next

            DG.Rows.Add(rowdata.ToArray)
            ' The click handler reads this Tag back as an Atividade.
            DG.LastRow.Tag = row

            DG.LastRow.Cells(Me.funcAvaliar.Name).ToolTipText = "Avaliar"

            ' When an evaluation already exists for this user and activity, the button cell's
            ' value is replaced with an icon handle that has an empty name.
            If Not AvaliacaoParticipanteNaoAlunoService.Get(UserSession.Get.IDUtilizador, row.Id).IsNew() Then
                DG.LastRow.Cells(Me.funcAvaliar.Name).Value = New Gizmox.WebGUI.Common.Resources.IconResourceHandle("")
            End If

            DG.LastRow.Height = 50
        Next

        lblNRegistos.Text = CStr(DG.Rows.Count) + " registo(s)"

        ' With no rows, the grid and the column button are hidden and the warning label is shown
        ' instead.
        DG.Visible = DG.Rows.Count > 0

        btnConfigurarColunas.Visible = DG.Visible
        lblAviso.Visible = Not DG.Visible
    End Sub

    Private Sub DGVCorpoEducativo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then

            Dim us = UserSession.Get()
            Dim at = TryCast(DG.Rows(e.RowIndex).Tag, Atividade)

            If DG.Columns(e.ColumnIndex).Name = Me.funcAvaliar.Name Then
                ' The questionnaire opens only when no evaluation exists yet, so clicking the
                ' button on an evaluated row does nothing. After a save, Gravou calls Populate,
                ' which rebuilds the whole grid.
                If AvaliacaoParticipanteNaoAlunoService.Get(UserSession.Get.IDUtilizador, at.Id).IsNew Then
                    Dim Questionarios = QuestionarioService.Get(us.AnoLetivo)

                    Dim _Questionario = Questionarios.FirstOrDefault(Function(x) x.ID = HeteroAvaliacaoNaoAlunos.ID)


                    If _Questionario Is Nothing OrElse Not _Questionario.Perguntas.Any() Then
                        MyMsg.W("Não é possivel avaliar a atividade.")
                        Exit Sub
                    End If

                    Dim F0 As New JPreencheQuestionarioResposta()
                    F0.PopulateForm(at)
                    AddHandler F0.Gravou, AddressOf Populate
                    F0.ShowDialog()
                    Exit Sub
                End If

            Else
                Bus.Publish(New BusMsgs.ShowDetails(Me.SessionId, at))
            End If
        End If
    End Sub

    Private Sub DGVAtividades_ColumnChooserColumnsVisibilityChanged(sender As Object, e As ColumnChooserColumnsVisibilityChangedEventArgs) Handles DG.ColumnChooserColumnsVisibilityChanged
        Dim columnVisibilidade = vm.GetVisibilidade(Me.Name)
        ' Only the changed columns are merged into the stored dictionary, which is saved under the
        ' same key that BuildDesign reads.
        e.ChangedColumnsVisibility.ForEach(Sub(x) columnVisibilidade(x.Name) = x.Visible)
        vm.SaveVisibilidade(columnVisibilidade, Me.Name)

        ResizeColumns()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunas.Click
        DG.ShowColumnPickerDialog()
    End Sub

    Private Sub DGVAtividades_Resize(sender As Object, e As EventArgs) Handles DG.Resize
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Gives each excluded column a fixed 22 px, sets the scroll column to 20 px, and splits the
    ''' rest of Width minus 90 evenly. The fractional leftover goes to the first normal column. For
    ''' example, Width 590 leaves 500, minus 22 for the button leaves 478, and with 3 columns that
    ''' is 159.33. Each column gets 159, and the first gets 159 + 1 = 160.
    ''' </summary>
    Sub ResizeColumns()
        Dim columnExcludedIndex = {funcAvaliar.Index}

        Me.dgtScroll.Width = 20
        Me.dgtScroll.IsExcludedFromColumnChooser = True

        Dim availableWidth = Me.Width - 70 - 20

        Dim VisibleColumnsWithIndexToSkipCount As Integer = 0
        Dim VisibleColumnsCount As Integer = 0

        For Each colVisible As DataGridViewColumn In DG.Columns
            If colVisible.Index <> dgtScroll.Index AndAlso colVisible.Visible Then
                If columnExcludedIndex.Contains(colVisible.Index) Then
                    VisibleColumnsWithIndexToSkipCount += 1
                Else
                    VisibleColumnsCount += 1
                End If
            End If
        Next

        ' Skipped when no normal column is visible, which avoids dividing by zero.
        If VisibleColumnsCount <> 0 Then


            Dim widthWithoutScroll = VisibleColumnsWithIndexToSkipCount * 22
            Dim width = availableWidth - widthWithoutScroll

            Dim _width = width / VisibleColumnsCount

            Dim w = Math.Floor(_width)
            Dim z = (_width - w) * VisibleColumnsCount

            Dim _w = CInt(z)
            Dim _count As Integer = 0
            For Each colVisible As DataGridViewColumn In DG.Columns


                If colVisible.Visible AndAlso colVisible.Index <> dgtScroll.Index Then
                    If columnExcludedIndex.Contains(colVisible.Index) Then
                        colVisible.IsExcludedFromColumnChooser = True
                        colVisible.Width = 22
                    Else
                        If _count = 0 Then
                            colVisible.Width = w + _w
                        Else
                            colVisible.Width = w
                        End If

                        _count += 1
                    End If
                End If
            Next

            DG.Update()
        End If

    End Sub

#End Region

End Class
