' Stand-in for the maker's InovarMais.Reporting: renders Telerik reports (here, their rows of text) to
' the bytes of a PDF, Word 2007 (docx) or Excel 2007 (xlsx) file, and joins PDF files.

Namespace InovarMais.Reporting

    Public Module ReportExtensions

        <Extension>
        Public Function ToPDF(r As Report) As Byte()
            Return Pdf.Render({r})
        End Function

        <Extension>
        Public Function ToWord2007(r As Report) As Byte()
            Return Word.Render({r})
        End Function

        ''' <summary>The report as a worksheet; the sheet's grid lines show unless mostrarGrelha is False.</summary>
        <Extension>
        Public Function ToExcel2007(r As Report, Optional mostrarGrelha As Boolean = True) As Byte()
            Return Excel.Render({r}, mostrarGrelha)
        End Function

        ''' <summary>Adds a report at the end of the book (Nothing adds no page).</summary>
        <Extension>
        Public Sub AddPage(book As ReportBook, r As Report)
            If r IsNot Nothing Then book.Reports.Add(r)
        End Sub

        ''' <summary>One PDF with the book's reports in order, each starting on a new page.</summary>
        <Extension>
        Public Function ToPDF(book As ReportBook) As Byte()
            Return Pdf.Render(book.Reports)
        End Function

        ''' <summary>One Word document with the book's reports in order, each starting on a new page.</summary>
        <Extension>
        Public Function ToWord2007(book As ReportBook) As Byte()
            Return Word.Render(book.Reports)
        End Function

        ''' <summary>One workbook with a worksheet for each of the book's reports, in order.</summary>
        <Extension>
        Public Function ToExcel2007(book As ReportBook, Optional mostrarGrelha As Boolean = True) As Byte()
            Return Excel.Render(book.Reports, mostrarGrelha)
        End Function

    End Module

    Friend Module Texto

        ''' <summary>A row as one line of text: its non-empty cells joined by " | ".</summary>
        Friend Function DaLinha(linha As String()) As String
            Return String.Join(" | ", linha.Where(Function(c) Not String.IsNullOrEmpty(c)))
        End Function

        ''' <summary>A text split into its lines, whatever the line break.</summary>
        Friend Function Paragrafos(texto As String) As String()
            Return texto.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
        End Function

    End Module

    Public Class Utils

        ''' <summary>
        ''' Joins PDF files into one, their pages in list order. Each stream is disposed once its pages
        ''' are copied, and all of them if one fails to open.
        ''' </summary>
        Public Shared Function JuntarVariosPDFsNumSo(ListaPDFs As List(Of Stream)) As Byte()
            Using resultado As New PdfSharp.Pdf.PdfDocument()
                Try
                    For Each s In ListaPDFs
                        Using origem = PdfSharp.Pdf.IO.PdfReader.Open(s, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                            For Each pagina In origem.Pages
                                resultado.AddPage(pagina)
                            Next
                        End Using
                        s.Dispose()
                    Next
                Finally
                    For Each s In ListaPDFs
                        s.Dispose()
                    Next
                End Try
                Using ms As New MemoryStream()
                    resultado.Save(ms, False)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

    End Class

End Namespace
