' Part of the stand-in for InovarMais.Reporting: the Word 2007 rendering (docx, Open XML SDK).
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Wordprocessing

Namespace InovarMais.Reporting

    Friend Module Word

        ''' <summary>
        ''' The reports' rows as paragraphs, each report in its own A4 section (so it starts on a new
        ''' page, in its own orientation).
        ''' </summary>
        Friend Function Render(reports As IEnumerable(Of Report)) As Byte()
            Using ms As New MemoryStream()
                Using docx = WordprocessingDocument.Create(ms, WordprocessingDocumentType.Document)
                    Dim corpo As New Body()
                    Dim lista = reports.ToList()
                    For i = 0 To lista.Count - 1
                        For Each linha In lista(i).Linhas()
                            Dim t = DaLinha(linha)
                            If t = "" Then Continue For
                            For Each paragrafo In Paragrafos(t)
                                corpo.Append(New Paragraph(New Run(New Text(paragrafo) With {.Space = SpaceProcessingModeValues.Preserve})))
                            Next
                        Next
                        ' A section ends in the properties of its last paragraph, the last section in the body's.
                        If i < lista.Count - 1 Then
                            corpo.Append(New Paragraph(New ParagraphProperties(Seccao(lista(i).Landscape))))
                        Else
                            corpo.Append(Seccao(lista(i).Landscape))
                        End If
                    Next
                    docx.AddMainDocumentPart().Document = New Document(corpo)
                End Using
                Return ms.ToArray()
            End Using
        End Function

        Private Function Seccao(paisagem As Boolean) As SectionProperties
            ' A4 in twentieths of a point.
            Dim tamanho = If(paisagem,
                New PageSize With {.Width = 16838UI, .Height = 11906UI, .Orient = PageOrientationValues.Landscape},
                New PageSize With {.Width = 11906UI, .Height = 16838UI})
            Return New SectionProperties(tamanho, New PageMargin With {.Top = 1000, .Bottom = 1000, .Left = 1000UI, .Right = 1000UI})
        End Function

    End Module

End Namespace
