' Stand-in for Telerik Reporting (Telerik.Reporting): a report definition is its data laid out as rows
' of text, and a report book is the list of reports that print one after the other. The rendering is
' done by InovarMais.Reporting.

Namespace Telerik.Reporting

    ''' <summary>
    ''' Base of the report definitions. Each definition lays out the data that its builder set as rows
    ''' of text.
    ''' </summary>
    Public MustInherit Class Report

        ''' <summary>Pages of this report are printed in landscape instead of portrait.</summary>
        Public Property Landscape As Boolean

        ''' <summary>
        ''' The rows of the report in reading order. A row of one cell is a line of text (a title, a
        ''' paragraph); a row of several cells is a table row.
        ''' </summary>
        Public MustOverride Function Linhas() As List(Of String())

    End Class

    ''' <summary>Reports that are printed together, each one starting on a new page.</summary>
    Public Class ReportBook

        Public ReadOnly Property Reports As New List(Of Report)

    End Class

End Namespace
