' Stand-in for the maker's library i9.ExcelManager: builds a formatted .xlsx workbook from rows of
' cells, over EPPlus.
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Namespace i9.ExcelManager

    ''' <summary>A cell's horizontal alignment (the numbering of the maker's Excel library: 1 left, 2 centre).</summary>
    Public Enum HorizontalAlignment
        General = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Class PrettyXLSX

        ''' <summary>
        ''' A cell: its text; its style (0 plain, 1 thin borders, 2 bold); the indexed colour (Excel's palette) of its
        ''' fill, where 64 (automatic) means no fill; its alignment; and the height of its row in points (0: the sheet's).
        ''' </summary>
        Public Class Cell
            Public Property Texto As String
            Public Property Estilo As Integer
            Public Property Cor As Short
            Public Property Alinhamento As HorizontalAlignment
            Public Property Altura As Integer

            Public Sub New(texto As String, estilo As Integer, cor As Short, alinhamento As HorizontalAlignment, Optional altura As Integer = 0)
                Me.Texto = texto
                Me.Estilo = estilo
                Me.Cor = cor
                Me.Alinhamento = alinhamento
                Me.Altura = altura
            End Sub
        End Class

        Private Const SemCor As Short = 64

        Private ReadOnly pacote As New ExcelPackage()

        ''' <summary>
        ''' Adds a sheet with the rows, the first one written at row linhaInicial (0-based); every row is alturaPadrao
        ''' points high unless a cell of it asks for more; the columns are fitted to their text.
        ''' </summary>
        Public Sub AddSheet(linhas As List(Of Cell()), nome As String, alturaPadrao As Integer, linhaInicial As Integer)
            Dim folha = pacote.Workbook.Worksheets.Add(nome)
            For i = 0 To linhas.Count - 1
                Dim linha = linhaInicial + i + 1
                Dim altura = alturaPadrao
                For j = 0 To linhas(i).Length - 1
                    Dim c = linhas(i)(j)
                    Dim celula = folha.Cells(linha, j + 1)
                    celula.Value = c.Texto
                    celula.Style.HorizontalAlignment = Alinhamento(c.Alinhamento)
                    If c.Estilo = 1 Then celula.Style.Border.BorderAround(ExcelBorderStyle.Thin)
                    If c.Estilo = 2 Then celula.Style.Font.Bold = True
                    If c.Cor <> SemCor Then
                        celula.Style.Fill.PatternType = ExcelFillStyle.Solid
                        celula.Style.Fill.BackgroundColor.Indexed = c.Cor
                    End If
                    altura = Math.Max(altura, c.Altura)
                Next
                If altura > 0 Then folha.Row(linha).Height = altura
            Next
            If folha.Dimension IsNot Nothing Then folha.Cells(folha.Dimension.Address).AutoFitColumns()
        End Sub

        Public Function AsByteArray() As Byte()
            Return pacote.GetAsByteArray()
        End Function

        Private Shared Function Alinhamento(a As HorizontalAlignment) As ExcelHorizontalAlignment
            Select Case a
                Case HorizontalAlignment.Left : Return ExcelHorizontalAlignment.Left
                Case HorizontalAlignment.Center : Return ExcelHorizontalAlignment.Center
                Case HorizontalAlignment.Right : Return ExcelHorizontalAlignment.Right
                Case Else : Return ExcelHorizontalAlignment.General
            End Select
        End Function

    End Class

End Namespace
