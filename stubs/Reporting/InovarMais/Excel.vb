' Part of the stand-in for InovarMais.Reporting: the Excel 2007 rendering (xlsx, ClosedXML).
Imports ClosedXML.Excel

Namespace InovarMais.Reporting

    Friend Module Excel

        ''' <summary>A worksheet for each report, one spreadsheet row for each of its rows and one cell for each cell.</summary>
        Friend Function Render(reports As IEnumerable(Of Report), mostrarGrelha As Boolean) As Byte()
            Using livro As New XLWorkbook()
                Dim n = 0
                For Each r In reports
                    n += 1
                    Dim folha = livro.AddWorksheet("Pagina " & n)
                    folha.ShowGridLines = mostrarGrelha
                    If r.Landscape Then folha.PageSetup.PageOrientation = XLPageOrientation.Landscape
                    Dim l = 0
                    For Each linha In r.Linhas()
                        If DaLinha(linha) = "" Then Continue For
                        l += 1
                        For c = 0 To linha.Length - 1
                            ' Whole numbers (the totals) go in as numbers, everything else as text.
                            Dim numero As Integer
                            If Integer.TryParse(linha(c), numero) Then
                                folha.Cell(l, c + 1).SetValue(numero)
                            Else
                                folha.Cell(l, c + 1).SetValue(If(linha(c), ""))
                            End If
                        Next
                    Next
                Next
                Using ms As New MemoryStream()
                    livro.SaveAs(ms)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

    End Module

End Namespace
