' Shows a grid with one row per item from the view model and one column per question, plus a
' filter control above each column, and saves which columns are visible under the key
' "AnaliseProponente". Populate must run first: it stores the view model and visibility map,
' builds the columns and filters, then fills the rows. Editing a filter, or receiving
' FiltrosAvancadosAplicados on the bus, reloads the rows and publishes EstatisticaDataChanged.
' Each filter control has the same Name as its column, which lets ResizeCombos match widths and
' FilterData pick the filter key.
Imports InovarMais.Core
Imports InovarMais.Core.Bus
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions.UI.DataGrids
Imports InovarMais.Core.Web.Style
Imports CalneVex.BusMsgs

Public Class MenuEstatisticoProponente
    Inherits UserControlBase
    Implements IHandle(Of FiltrosAvancadosAplicados)
    ''' <summary>
    ''' Column visibility by column name; a name not in the map counts as visible, since every
    ''' lookup passes True as the default.
    ''' </summary>
    Private visibilidadeColunas As New Dictionary(Of String, Boolean)
    Private vm As MenuEstatisticoProponenteVM

    ''' <summary>
    ''' Every other handler reads vm, so this must be called before the control is used.
    ''' </summary>
    Public Sub Populate(vm As MenuEstatisticoProponenteVM)
        Me.vm = vm
        Me.visibilidadeColunas = vm.GetColumnsVisibility("AnaliseProponente")
        PreencheDesign()
        For Each coluna As Gizmox.WebGUI.Forms.DataGridViewColumn In DG.Columns
            coluna.Visible = visibilidadeColunas.Try(coluna.Name, True)
        Next
        FillData()
    End Sub

    Private Sub PreencheDesign()
        DG.Rows.Clear()
        DG.Columns.Clear()
        Me.FlowBts.Controls.Clear()
        Dim hash = PAAServices.Questionarios.AbreviaturasQuestionarioServices.HashAbreviaturas
        For Each pergunta In vm.GetColumnsHash

            Dim newHeaderText = hash.Try(pergunta.ID, New PAAServices.Questionarios.AbreviaturasQuestionario With {
                .Id = 0,
                .IdQuestao = pergunta.ID,
                .Designacao = pergunta.Texto}).Designacao

            ' A blank abbreviation also falls back to the question text.
            If newHeaderText Is Nothing OrElse newHeaderText.Trim = "" Then
                newHeaderText = pergunta.Texto
            End If

            ' This name is the key shared by visibility, the filter dictionary, GetAnswer in
            ' FillData and the filter control's Name.
            Dim colName As String = If(pergunta.IDAssociacao <> "", pergunta.IDAssociacao, pergunta.ID)


            Dim newCol As New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
            newCol.HeaderText = newHeaderText
            newCol.Name = colName
            newCol.ReadOnly = True
            newCol.Visible = visibilidadeColunas.Try(colName, True)
            newCol.ToolTipText = pergunta.Texto
            Me.DG.Columns.Add(newCol)


            ' Only the Combo and Text filter types get a control; any other type leaves the column
            ' without a filter.
            Dim filterType = vm.GetFilterType(colName)
            Select Case filterType
                Case MenuEstatisticoProponenteVM.FilterType.Combo
                    Dim newFilterCombo As New Gizmox.WebGUI.Forms.ComboBox
                    newFilterCombo.Name = colName
                    newFilterCombo.SetDataSource(vm.GetDataSource(colName, newHeaderText), "Key", "Value")
                    newFilterCombo.DropDownStyle = Gizmox.WebGUI.Forms.ComboBoxStyle.DropDownList
                    newFilterCombo.Visible = visibilidadeColunas.Try(colName, True)
                    Me.FlowBts.Controls.Add(newFilterCombo)
                    newFilterCombo.ForceApply
                    newFilterCombo.TrySetAutoDropDownWidth
                    ' The handler is attached after the data source is bound, so the initial
                    ' binding does not start a filter pass.
                    AddHandler newFilterCombo.SelectedValueChanged, AddressOf FilterData

                Case MenuEstatisticoProponenteVM.FilterType.Text
                    Dim newFilterText As New Gizmox.WebGUI.Forms.WatermarkTextBox
                    newFilterText.Name = colName
                    newFilterText.CustomTemplate = "already_styled"
                    newFilterText.Visible = visibilidadeColunas.Try(colName, True)
                    newFilterText.Height = 21
                    newFilterText.BorderColor = System.Drawing.Color.FromArgb(213, 213, 213)
                    newFilterText.Message = "<" & newHeaderText & ">"
                    newFilterText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    newFilterText.ForeColor = System.Drawing.Color.FromArgb(51, 102, 153)
                    Me.FlowBts.Controls.Add(newFilterText)
                    ' Every keystroke raises TextChanged, so each one reloads the grid and
                    ' publishes a bus message.
                    AddHandler newFilterText.TextChanged, AddressOf FilterData
            End Select
        Next

        ' A narrow trailing column kept out of the column chooser; FillData gives it no value, and
        ' ResizeColumns does nothing until it exists.
        Dim dtgScroll As New Gizmox.WebGUI.Forms.DataGridViewTextBoxColumn
        dtgScroll.HeaderText = " "
        dtgScroll.Name = "dgtScroll"
        dtgScroll.IsExcludedFromColumnChooser = True
        dtgScroll.ReadOnly = True
        Me.DG.Columns.Add(dtgScroll)

        ResizeColumns()


    End Sub

    ''' <summary>
    ''' Replaces only the sender's entry in the view model's filters with a one-item list holding
    ''' the new value; all other filters are kept as they are.
    ''' </summary>
    Private Sub FilterData(sender As Object, e As EventArgs)
        Dim filterCombo = TryCast(sender, Gizmox.WebGUI.Forms.ComboBox)
        Dim filterTextBox = TryCast(sender, Gizmox.WebGUI.Forms.WatermarkTextBox)
        Dim newFilters = vm.GetFilters
        If filterCombo IsNot Nothing Then
            newFilters(filterCombo.Name) = {CStr(filterCombo.SelectedValue)}.ToList
        End If
        If filterTextBox IsNot Nothing Then
            newFilters(filterTextBox.Name) = {filterTextBox.Text}.ToList
        End If
        vm.SetFilters(newFilters)
        FillData()
        Bus.Publish(New EstatisticaDataChanged(Me.SessionId))
    End Sub


    ''' <summary>
    ''' Cells follow the current column order, so this must run after PreencheDesign whenever the
    ''' columns change.
    ''' </summary>
    Private Sub FillData()
        DG.Clear()
        For Each atividade In vm.GetAwesomeData
            Dim awesomeline As New List(Of String)
            For Each coluna As Gizmox.WebGUI.Forms.DataGridViewColumn In DG.Columns
                If coluna.Name = "dgtScroll" Then Continue For
                Dim resposta As String = atividade.GetAnswer(coluna.Name)
                ' Long answers are cut to 1000 characters; a 1500-character answer keeps its first
                ' 1000, and a 20-character one stays whole.
                awesomeline.Add(resposta.Substring(0, {resposta.Length, 1000}.Min))
            Next
            DG.Rows.Add(awesomeline.ToArray)
            ' The row's Tag holds the source item, which CellClick sends with ShowDetails.
            DG.LastRow.Tag = atividade
        Next
        DG.Update()
        Me.lblTotal.Text = "Nº registos: " & DG.Rows.Count
    End Sub

    Private Sub DG_CellClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        If DG.CurrentRow IsNot Nothing Then
            Dim atividadeSelecionda = DirectCast(DG.CurrentRow.Tag, PAAServices.Atividades.Atividade)
            Bus.Publish(New ShowDetails(Me.SessionId, atividadeSelecionda))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilding the design clears the rows and re-creates the filter controls, so FillData has to
    ''' run again afterwards.
    ''' </summary>
    Private Sub DGVAtividades_ColumnChooserColumnsVisibilityChanged(sender As Object, e As Gizmox.WebGUI.Forms.ColumnChooserColumnsVisibilityChangedEventArgs) Handles DG.ColumnChooserColumnsVisibilityChanged
        e.ChangedColumnsVisibility.ForEach(Sub(x) visibilidadeColunas(x.Name) = x.Visible)
        vm.SetColumnsVisibility(visibilidadeColunas, "AnaliseProponente")
        PreencheDesign()
        FillData()
    End Sub

    Private Sub MenuEstatistico_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The bus delivers messages by Identity, which is the session id.
        Bus.Register(Of FiltrosAvancadosAplicados)(Me)
    End Sub

    Public ReadOnly Property Identity As String Implements IHandle.Identity
        Get
            Return Me.SessionId
        End Get
    End Property


    ''' <summary>
    ''' Reloads the rows from the view model and announces the change, in the same way as a local
    ''' filter edit.
    ''' </summary>
    Public Sub React(message As FiltrosAvancadosAplicados) Implements IHandle(Of FiltrosAvancadosAplicados).React
        FillData()
        Bus.Publish(New EstatisticaDataChanged(Me.SessionId))
    End Sub


    Private Sub btImpressoes_Click(sender As Object, e As EventArgs) Handles btImpressoes.Click
        Dim ImprePck As New JImpressoesPicker()
        ' The picker gets the same data set the grid shows, as Avaliacao documents.
        ImprePck.Populate(TipoDocumento.Avaliacao, vm.GetAwesomeData())
        ImprePck.ShowDialog()
    End Sub

#Region "Gestão de colunas"
    Private Sub DG_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Splits the usable width (control width minus 70) evenly among the visible data columns and
    ''' gives the leftover pixels to the first one. With a width of 1000 there are 930 pixels; with
    ''' 4 columns that is 232 each and 2 left over, so the widths are 234, 232, 232 and 232.
    ''' </summary>
    Public Sub ResizeColumns()
        If DG.Columns("dgtScroll") IsNot Nothing Then
            Dim useless = {DG.Columns("dgtScroll").Index}
            DG.Columns("dgtScroll").Width = 20
            Dim largura_Util = Me.Width - 50 - 20

            'obtenho número oclunas visiveis
            Dim visiveis = 0
            For Each coluna As Gizmox.WebGUI.Forms.DataGridViewColumn In DG.Columns
                If coluna.Visible AndAlso Not useless.Contains(coluna.Index) Then
                    visiveis += 1
                End If
            Next
            ' Avoids dividing by zero when every data column is hidden.
            If visiveis = 0 Then visiveis = 1
            Dim linebreak As Integer

            Dim division = Math.Floor(largura_Util / visiveis)
            ' This is the fractional part times the count, which equals 930 mod 4 = 2 in the
            ' example; assigning it to an Integer rounds away floating-point error.
            linebreak = (largura_Util / visiveis - division) * visiveis
            Dim contador = 0
            For Each coluna As Gizmox.WebGUI.Forms.DataGridViewColumn In DG.Columns
                If coluna.Visible Then
                    If Not useless.Contains(coluna.Index) Then
                        ' The scroll column is added last, so a counter of 0 marks the first
                        ' visible data column.
                        If contador = 0 Then
                            coluna.Width = division + linebreak
                        Else
                            coluna.Width = division
                        End If
                    End If
                    contador += 1
                End If
            Next
            DG.Update()
            ' Filter widths copy column widths, so they must be set after the columns are sized.
            Me.ResizeCombos()
        End If
    End Sub

    Private Sub ResizeCombos()
        For Each ctlr As Gizmox.WebGUI.Forms.Control In Me.FlowBts.Controls
            Dim combo = TryCast(ctlr, Gizmox.WebGUI.Forms.ComboBox)
            Dim watermark = TryCast(ctlr, Gizmox.WebGUI.Forms.WatermarkTextBox)
            If combo IsNot Nothing Then
                ' The lookup by Name relies on PreencheDesign creating each filter with a column
                ' of the same name.
                combo.Width = Me.DG.Columns(combo.Name).Width
            End If
            If watermark IsNot Nothing Then
                watermark.Width = Me.DG.Columns(watermark.Name).Width
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunas.Click
        ' The user's choices come back through ColumnChooserColumnsVisibilityChanged.
        DG.ShowColumnPickerDialog()
    End Sub

    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        ' Column headers, not internal names, become the spreadsheet column titles.
        Me.SendFile(DG.ToDataTableByHeaderText(True).ExportToNewByteArrayExcel, "estatistica.xlsx", DownloadContentType.Excel)
    End Sub

#End Region

End Class
