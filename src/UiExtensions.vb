' Gathers extension methods and plain forwarding routines in one module that keeps no state of its
' own. Each icon-column setter passes one MyResourcesIcons value and one Portuguese action label
' to the private SetIconTemplate, so all icon columns share the same width, header and sorting
' rules. The data-source, sort-compare and structure routines pass their arguments unchanged to
' the InovarMais.Core helpers. Export picks one of three report conversions by document type, and
' TryShortenMomentoName works on plain text.
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI

''' <summary>
''' The application's own grid and report helpers: the icon columns' templates, the row just added,
''' and the forms of the maker's helpers that the screens call through this module.
''' </summary>
Public Module UiExtensions

    ''' <summary>The last row of the grid (the one just added), leaving out the grid's new-row placeholder.</summary>
    <Extension>
    Public Function LastRow(dg As DataGridView) As DataGridViewRow
        ' Cast turns the untyped row collection into a typed sequence for LINQ. The result is
        ' Nothing when the grid has no rows or only the placeholder, so callers must check it
        ' before use.
        Return dg.Rows.Cast(Of DataGridViewRow)().LastOrDefault(Function(r) Not r.IsNewRow)
    End Function

    ''' <summary>
    ''' The SetBt*Template methods differ only in icon and tooltip, so a new icon column needs its
    ''' MyResourcesIcons member and one more wrapper like these.
    ''' </summary>
    <Extension> Public Sub SetBtDeleteTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.eleminar, "Apagar")
    End Sub
    <Extension> Public Sub SetBtEditTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.editar, "Editar")
    End Sub
    <Extension> Public Sub SetBtUpTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.up2, "Subir")
    End Sub
    <Extension> Public Sub SetBtDownTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.down2, "Descer")
    End Sub
    <Extension> Public Sub SetBtAnexoTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.anexar, "Anexos")
    End Sub
    <Extension> Public Sub SetBtAprovacaoTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.aprovar, "Aprovar")
    End Sub
    <Extension> Public Sub SetBtAvaliacaoTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.avaliar, "Avaliar")
    End Sub
    <Extension> Public Sub SetBtCalendarioTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.calender, "Calendário")
    End Sub
    <Extension> Public Sub SetBtCancelarTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.cancel, "Cancelar")
    End Sub
    <Extension> Public Sub SetBtDevolucaoTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.desaprovar, "Devolver")
    End Sub
    <Extension> Public Sub SetBtFilesTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.docs, "Ficheiros")
    End Sub
    <Extension> Public Sub SetBtHistoricoTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.historico, "Histórico")
    End Sub
    <Extension> Public Sub SetBtImprimirTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.print, "Imprimir")
    End Sub
    <Extension> Public Sub SetBtPublicacaoTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.publicar, "Publicar")
    End Sub
    <Extension> Public Sub SetBtUnlockedTemplate(c As DataGridViewImageColumn)
        SetIconTemplate(c, MyResourcesIcons.unlock, "Desbloquear")
    End Sub

    ''' <summary>An icon column: the icon in every cell, the action's name as tooltip, a narrow fixed width.</summary>
    Private Sub SetIconTemplate(c As DataGridViewImageColumn, icon As MyResourcesIcons, acao As String)
        c.Image = MyResources.GetIcon(icon)
        c.ToolTipText = acao
        ' The header stays blank in a 30-pixel column, so the action's name reaches the user only
        ' through the tooltip.
        c.HeaderText = ""
        c.Width = 30
        ' With resizing and sorting off, a header click neither widens the column nor reorders the
        ' rows.
        c.Resizable = DataGridViewTriState.False
        c.SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    ''' <summary>
    ''' These are not extensions: screens call these forwards as ordinary module routines, and the
    ''' arguments reach DataGrids unchanged.
    ''' </summary>
    Public Sub SetDataSource(c As DataGridViewComboBoxColumn, dt As DataTable, valueMember As String, displayMember As String)
        DataGrids.SetDataSource(c, dt, valueMember, displayMember)
    End Sub

    Public Sub SetDataSource(c As ComboBox, dt As DataTable, valueMember As String, displayMember As String)
        DataGrids.SetDataSource(c, dt, valueMember, displayMember)
    End Sub

    Public Sub SortCompareInt(dg As DataGridView, e As DataGridViewSortCompareEventArgs)
        DataGrids.SortCompareInt(dg, e)
    End Sub

    Public Sub SetStructure(dt As DataTable)
        InovarMais.Core.Extensions.Data.DataTables.SetStructure(dt)
    End Sub

    ''' <summary>A report book as the chosen document: PDF, Word or Excel.</summary>
    <Extension>
    Public Function Export(book As Telerik.Reporting.ReportBook, tipo As ImpressoesHelper.TipoDoc) As Byte()
        ' Any TipoDoc other than PDF or Word, including a member added later, falls to the Excel
        ' 2007 branch.
        Select Case tipo
            Case ImpressoesHelper.TipoDoc.PDF : Return InovarMais.Reporting.ReportExtensions.ToPDF(book)
            Case ImpressoesHelper.TipoDoc.Word : Return InovarMais.Reporting.ReportExtensions.ToWord2007(book)
            Case Else : Return InovarMais.Reporting.ReportExtensions.ToExcel2007(book)
        End Select
    End Function

    ''' <summary>A moment's name for a chart axis: the usual period words abbreviated ("1.º Período" → "1.º P.").</summary>
    Public Function TryShortenMomentoName(nome As String) As String
        If String.IsNullOrEmpty(nome) Then Return nome
        ' String.Replace is ordinal and case-sensitive, so a lower-case "período" stays as it is.
        ' "2.º Semestre" gives "2.º S.", and a name with none of the words comes back unchanged.
        Return nome.Replace("Período", "P.").Replace("Periodo", "P.").Replace("Semestre", "S.").Replace("Trimestre", "T.")
    End Function

End Module
