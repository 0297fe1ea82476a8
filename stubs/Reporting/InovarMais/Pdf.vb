' Part of the stand-in for InovarMais.Reporting: the PDF rendering (PDFsharp).
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace InovarMais.Reporting

    Friend Module Pdf

        Private Const Margem As Double = 50
        Private Const TamanhoLetra As Double = 10

        ''' <summary>
        ''' The reports' rows as lines of text on A4 pages, each report starting on a new page. The text
        ''' is written in WinAnsi encoding, so it can be read back from the page contents.
        ''' </summary>
        Friend Function Render(reports As IEnumerable(Of Report)) As Byte()
            Fontes.Registar()
            Dim fonte As New XFont(Fontes.Familia, TamanhoLetra, XFontStyle.Regular, New XPdfFontOptions(PdfFontEncoding.WinAnsi))
            Dim altura = fonte.GetHeight() * 1.2
            Using doc As New PdfDocument()
                For Each r In reports
                    Dim gfx As XGraphics = Nothing
                    Dim pagina As PdfPage = Nothing
                    Dim y As Double = 0
                    Dim novaPagina = Sub()
                                         If gfx IsNot Nothing Then gfx.Dispose()
                                         pagina = doc.AddPage()
                                         pagina.Size = PdfSharp.PageSize.A4
                                         If r.Landscape Then pagina.Orientation = PdfSharp.PageOrientation.Landscape
                                         gfx = XGraphics.FromPdfPage(pagina)
                                         y = Margem
                                     End Sub
                    novaPagina()
                    For Each linha In r.Linhas()
                        Dim t = DaLinha(linha)
                        If t = "" Then Continue For
                        For Each paragrafo In Paragrafos(t)
                            For Each parte In Quebrar(gfx, fonte, paragrafo, pagina.Width.Point - 2 * Margem)
                                If y + altura > pagina.Height.Point - Margem Then novaPagina()
                                gfx.DrawString(parte, fonte, XBrushes.Black, Margem, y, XStringFormats.TopLeft)
                                y += altura
                            Next
                        Next
                    Next
                    gfx.Dispose()
                Next
                Using ms As New MemoryStream()
                    doc.Save(ms, False)
                    Return ms.ToArray()
                End Using
            End Using
        End Function

        ''' <summary>A paragraph cut at spaces into lines no wider than largura (a longer word keeps its own line).</summary>
        Private Function Quebrar(gfx As XGraphics, fonte As XFont, paragrafo As String, largura As Double) As List(Of String)
            Dim partes As New List(Of String)
            Dim atual = ""
            For Each palavra In paragrafo.Split(" "c)
                Dim maior = If(atual = "", palavra, atual & " " & palavra)
                If atual <> "" AndAlso gfx.MeasureString(maior, fonte).Width > largura Then
                    partes.Add(atual)
                    atual = palavra
                Else
                    atual = maior
                End If
            Next
            partes.Add(atual)
            Return partes
        End Function

    End Module

    ''' <summary>
    ''' Gives PDFsharp the font files itself (on Linux it cannot read them through GDI): every family is
    ''' DejaVu Sans, looked for in the system's font folders.
    ''' </summary>
    Friend Class Fontes
        Implements IFontResolver

        Friend Const Familia As String = "DejaVu Sans"
        Private Const Ficheiro As String = "DejaVuSans.ttf"

        Private Shared ReadOnly Trinco As New Object
        Private Shared registado As Boolean

        ''' <summary>Installs this resolver in PDFsharp, once.</summary>
        Friend Shared Sub Registar()
            SyncLock Trinco
                If Not registado Then
                    GlobalFontSettings.FontResolver = New Fontes()
                    registado = True
                End If
            End SyncLock
        End Sub

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(Ficheiro)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            For Each pasta In {Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts"}
                If pasta <> "" AndAlso Directory.Exists(pasta) Then
                    Dim achados = Directory.GetFiles(pasta, faceName, SearchOption.AllDirectories)
                    If achados.Length > 0 Then Return File.ReadAllBytes(achados(0))
                End If
            Next
            Throw New FileNotFoundException("Font file not found in the system's font folders.", faceName)
        End Function

    End Class

End Namespace
