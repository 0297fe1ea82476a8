' Shows the view model's records as a grid of answers, with one filter control per column laid out
' in a strip above it. Populate loads column visibility and then PreencheDesign builds the columns
' and their combo or text filters; FillData fills the rows. A change in a filter goes to
' FilterData, which stores it in the view model, refills the grid and publishes
' EstatisticaDataChanged on the bus. ResizeColumns splits the width among the visible columns and
' then makes each filter control as wide as its column.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Extensions.Data
Imports InovarMais.Core.Web.Extensions.UI
Imports InovarMais.Core.Web.Style
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.Questionarios
Imports CalneVex.BusMsgs

Partial Public Class MenuEstatistico
    Inherits InovarMais.Core.Web.UserControlBase
    Implements IHandle(Of FiltrosAvancadosAplicados)

    ''' <summary>
    ''' Maps a column name to whether it is shown. PreencheDesign reads it, and the column chooser
    ''' handler updates and saves it.
    ''' </summary>
    Private visibilidadeColunas As New Dictionary(Of String, Boolean)

    Private vm As MenuEstatisticoVM

    ''' <summary>
    ''' Visibility must load before PreencheDesign, because that method reads it for both the
    ''' columns and the filter controls.
    ''' </summary>
    Public Sub Populate(ByVal vm As MenuEstatisticoVM)
        Me.vm = vm

        Me.visibilidadeColunas = vm.GetColumnsVisibility("")
        'esconder as colunas que nao estao visiveis
        PreencheDesign()
        For Each dgc As DataGridViewColumn In DG.Columns
            dgc.Visible = visibilidadeColunas.Try(dgc.Name, True)
        Next

        ' The school combo exists only after PreencheDesign, so the preselection has to come here.
        ' If setting SelectedValue raises SelectedValueChanged, FilterData applies the school as a
        ' filter before the FillData below runs.
        If UserSession.Get.IDEscolaCoordenador <> 0 Then
            SelecionaEscolaDoMan()
        End If

        FillData()
    End Sub

    ''' <summary>
    ''' Finds the combo named Proposta.Escolas and selects the session's school. Nothing is selected
    ''' when the school is blank or is not among the combo's values.
    ''' </summary>
    Private Sub SelecionaEscolaDoMan()
        For Each control As Object In FlowBts.Controls
            Dim combo = TryCast(control, ComboBox)

            'ugly but works
            If combo IsNot Nothing AndAlso combo.Name = Proposta.Escolas Then
                Dim oldEscola = UserSession.Get.NomeEscolaCoordenador

                Dim escolasDisponiveis = vm.GetDataSource(Proposta.Escolas, "").Distinct(Of String)("Value")

                If oldEscola <> "" AndAlso escolasDisponiveis.Contains(oldEscola) Then
                    combo.SelectedValue = oldEscola
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears and rebuilds every column and filter control, so any filter control built earlier is
    ''' discarded. Filter types other than List and Text get a column with no filter control.
    ''' </summary>
    Private Sub PreencheDesign()

        DG.Rows.Clear()
        DG.Columns.Clear()

        FlowBts.Controls.Clear()

        Dim abreviaturas = AbreviaturasQuestionarioServices.HashAbreviaturas()

        For Each colHash In vm.GetColumnsHash()

            ' The header uses the question's abbreviation when one exists. Otherwise the fallback
            ' object carries colHash.Texto.
            Dim designacao = abreviaturas.Try(colHash.ID, New AbreviaturasQuestionario() With
                                                                                    {
                                                                                        .Id = 0,
                                                                               .IdQuestao = colHash.ID,
                                                                                .Designacao = colHash.Texto
                                                                                }).Designacao

            ' This also covers an abbreviation that exists but is blank.
            If designacao Is Nothing OrElse designacao.Trim = "" Then designacao = colHash.Texto

            Dim dgtx As New DataGridViewTextBoxColumn With
                    {
                        .HeaderText = designacao,
                        .Name = colHash.ID,
                        .ReadOnly = True,
                        .Visible = visibilidadeColunas.Try(colHash.ID, True),
                        .ToolTipText = colHash.Texto
                    }
            ' This fixed-name column is kept out of the column chooser. ResizeColumns gives it a
            ' fixed width of 35 and SortCompare sorts it as integers.
            If colHash.ID = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
                dgtx.IsExcludedFromColumnChooser = True
            End If

            DG.Columns.Add(dgtx)

            Dim filterType = vm.GetFilterType(colHash.ID)

            If filterType = MenuEstatisticoVM.FilterType.List Then
                ' Each filter control takes its column's name, which lets FilterData use it as the
                ' filter key and ResizeCombos use it to find the column.
                Dim combobox As New ComboBox With {.Name = colHash.ID}
                combobox.SetDataSource(vm.GetDataSource(colHash.ID, designacao), "Key", "Value")
                combobox.DropDownStyle = ComboBoxStyle.DropDownList
                combobox.Visible = visibilidadeColunas.Try(colHash.ID, True)
                FlowBts.Controls.Add(combobox)

                Styler.ForceApply(combobox)

                combobox.TrySetAutoDropDownWidth()

                AddHandler combobox.SelectedValueChanged, AddressOf FilterData

            ElseIf filterType = MenuEstatisticoVM.FilterType.Text Then
                Dim txFiltro As New WatermarkTextBox With {.Name = colHash.ID}
                txFiltro.CustomTemplate = "already_styled"
                txFiltro.Visible = visibilidadeColunas.Try(colHash.ID, True)

                txFiltro.Height = 21
                txFiltro.BorderColor = Color.FromArgb(213, 213, 213)

                txFiltro.Message = "<" + designacao + ">"
                txFiltro.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                txFiltro.ForeColor = Color.FromArgb(51, 102, 153)

                FlowBts.Controls.Add(txFiltro)

                AddHandler txFiltro.TextChanged, AddressOf FilterData
            End If
        Next

        ' A trailing spacer column. ResizeColumns checks for it to tell whether the design has
        ' been built, and FillData skips it when it builds rows.
        Dim dgtxScroll As New DataGridViewTextBoxColumn() With
        {
               .HeaderText = " ",
               .Name = "dgtScroll",
               .IsExcludedFromColumnChooser = True,
               .ReadOnly = True
        }
        DG.Columns.Add(dgtxScroll)

        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Replaces only the sender's entry in the view model's filter map, then writes the whole map
    ''' back. A combo stores its SelectedValue (the "Key" member) and a text box stores its raw
    ''' text.
    ''' </summary>
    Private Sub FilterData(sender As Object, e As EventArgs)
        Dim combo = TryCast(sender, ComboBox)
        Dim txt = TryCast(sender, WatermarkTextBox)

        Dim filters = vm.GetFilters()
        If combo IsNot Nothing Then
            filters(combo.Name) = {CStr(combo.SelectedValue)}.ToList()
        End If
        If txt IsNot Nothing Then
            filters(txt.Name) = {txt.Text}.ToList()
        End If

        'apply all
        vm.SetFilters(filters)

        FillData()

        Bus.Publish(New EstatisticaDataChanged(SessionId))
    End Sub

    ''' <summary>
    ''' Each row keeps its Atividade in Tag, which DG_CellClick reads back to publish ShowDetails.
    ''' </summary>
    Private Sub FillData()
        DG.Clear()


        For Each atividade In vm.GetAwesomeData()
            Dim linhaAdd As New List(Of String)
            For Each col As DataGridViewColumn In DG.Columns
                If col.Name <> "dgtScroll" Then
                    Dim answer = atividade.GetAnswer(col.Name)
                    ' Caps each cell at 1000 characters. For example, a 1500-character answer
                    ' keeps characters 0 to 999, and a shorter answer is kept whole.
                    linhaAdd.Add(answer.Substring(0, {answer.Length, 1000}.Min()))
                End If
            Next

            DG.Rows.Add(linhaAdd.ToArray())

            DG.LastRow().Tag = atividade
        Next
        DG.Update()

        lblTotal.Text = "Nº registos: " & DG.Rows.Count
    End Sub

    Private Sub DG_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
        'show the form
        If DG.SkipCellClick(e) Then
            Return
        End If

        If DG.CurrentRow IsNot Nothing Then
            Dim atividade = CType(DG.CurrentRow.Tag, Atividade)

            Bus.Publish(New ShowDetails(SessionId, atividade))
        End If
    End Sub

    ''' <summary>
    ''' Saves the new visibility and then rebuilds the columns and data, because PreencheDesign
    ''' applies visibility when it creates each column and filter control.
    ''' </summary>
    Private Sub DGVAtividades_ColumnChooserColumnsVisibilityChanged(sender As Object, e As ColumnChooserColumnsVisibilityChangedEventArgs) Handles DG.ColumnChooserColumnsVisibilityChanged
        e.ChangedColumnsVisibility.ForEach(Sub(x) visibilidadeColunas(x.Name) = x.Visible)

        vm.SetColumnsVisibility(visibilidadeColunas, Me.Name)

        PreencheDesign()
        FillData()
    End Sub

    Private Sub MenuEstatistico_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Registering lets the bus deliver FiltrosAvancadosAplicados to React.
        Bus.Register(Of FiltrosAvancadosAplicados)(Me)
    End Sub

    Private Sub DG_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeColumns()
    End Sub

#Region "psotReGui to hells, reignite"
    ''' <summary>
    ''' Handles 50 pixels of margin and the 20-pixel spacer first. The fixed 35-pixel column is
    ''' taken off next, and what is left is shared among the other visible columns, with the
    ''' rounding remainder going to the first one.
    ''' </summary>
    Public Sub ResizeColumns()
        If DG.Columns("dgtScroll") Is Nothing Then
            'data set not populated yet
            Return
        End If

        'first, the features
        Dim wia = {DG.Columns("dgtScroll").Index}

        DG.Columns("dgtScroll").Width = 20
        Dim completeWidth = Me.Width - 50 - 20

        Dim collCount As Integer = 0
        For Each col As DataGridViewColumn In DG.Columns
            If col.Visible Then
                If col.Name = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
                    col.Width = 35
                    completeWidth -= 35
                Else
                    If Not wia.Contains(col.Index) Then
                        collCount = collCount + 1
                    End If
                End If
            End If
        Next

        ' For example, Me.Width 1000 with the fixed column visible leaves 1000-50-20-35 = 895.
        ' Across 4 columns that gives colw 223.75, floor 223 and mod100 = CInt(0.75*4) = 3. The
        ' first column gets 226 and the rest get 223, which adds up to 895.
        Dim colw = If(collCount = 0, 0.0, completeWidth / collCount)

        Dim floor = Math.Floor(colw)
        Dim mod100 = CInt((colw - floor) * collCount)

        Dim colnr = 0
        For Each col As DataGridViewColumn In DG.Columns
            If col.Visible AndAlso col.Name <> "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
                If Not wia.Contains(col.Index) Then
                    If colnr = 0 Then
                        col.Width = floor + mod100
                    Else
                        col.Width = floor
                    End If
                End If
                colnr = colnr + 1
            End If
        Next
        DG.Update()

        ResizeCombos()
    End Sub

    ''' <summary>
    ''' Makes each filter control as wide as its column, so the controls in the strip line up with
    ''' the grid.
    ''' </summary>
    Private Sub ResizeCombos()
        For Each control As Control In FlowBts.Controls
            'resize combo boxes
            Dim combo = TryCast(control, ComboBox)
            Dim txt = TryCast(control, WatermarkTextBox)

            If combo IsNot Nothing Then
                combo.Width = DG.Columns(combo.Name).Width
            End If
            If txt IsNot Nothing Then
                txt.Width = DG.Columns(txt.Name).Width
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunas.Click
        DG.ShowColumnPickerDialog()
    End Sub

    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        Me.SendFile(DG.ToDataTableByHeaderText(True).ExportToNewByteArrayExcel(), "estatistica.xlsx", InovarMais.Core.[Shared].DownloadContentType.Excel)
    End Sub

    ''' <summary>
    ''' Returns SessionId, the same value this control puts on the messages it publishes.
    ''' </summary>
    Public ReadOnly Property Identity As String Implements IHandle.Identity
        Get
            Return SessionId
        End Get
    End Property

    ''' <summary>
    ''' The advanced filters live in the view model, so a refill is enough to apply them. The change
    ''' is then published just as in FilterData.
    ''' </summary>
    Public Sub React(message As FiltrosAvancadosAplicados) Implements IHandle(Of FiltrosAvancadosAplicados).React
        FillData()

        Bus.Publish(New EstatisticaDataChanged(SessionId))
    End Sub

#End Region

    Private Sub btImpressoes_Click(sender As Object, e As EventArgs) Handles btImpressoes.Click
        Dim form As New JImpressoesPicker
        ' The picker gets the same records the grid shows, after the current filters.
        form.Populate(TipoDocumento.Proposta, vm.GetAwesomeData())
        form.ShowDialog()
    End Sub


    ''' <summary>
    ''' Date and integer comparisons are applied only to these two columns. The other columns use
    ''' the grid's default comparison.
    ''' </summary>
    Private Sub DG_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles DG.SortCompare
        If e.Column.Name = Proposta.Datas Then
            DG.SortCompareDate(e)
        End If

        If e.Column.Name = "65c2705a-f8b0-42f8-bb3f-4a93eef4c592" Then
            DG.SortCompareInt(e)
        End If
    End Sub

End Class
