' Shared helpers for a web application. Most methods build lists of ID/label answer options from
' the PAAServices data: users with profiles, students, schools, teams, terms, year levels,
' classes, days and months. Those that call UserSession are limited to the session's school year.
' The rest derive the site's base or absolute URL from the current HTTP request, check and
' normalise a typed time, test a date against a school year, estimate wrapped text lines, and
' merge PDF streams into one byte array. The only shared state is a flag that makes URL log its
' result once.
Imports ICSharpCode.SharpZipLib
Imports InovarMais.Core
Imports InovarMais.Core.Extensions
Imports i9.endpoint.api
Imports PdfSharp.Pdf
Imports System.Drawing
Imports System.IO
Imports System.Web
Imports System.Web.Security
Imports System.Windows.Forms
Imports PAAServices
Imports PAAServices.Anos
Imports PAAServices.Escolas
Imports PAAServices.Equipas
Imports PAAServices.Momentos
Imports PAAServices.Operacionalizacoes
Imports PAAServices.TaskLogger
Imports PAAServices.Turmas
Imports PAAServices.Utilizadores

Public Class Utils
    ''' <summary>
    ''' Set by the first URL call that reaches the log, so the computed address is written to the
    ''' daily log once per loaded class rather than on every request.
    ''' </summary>
    Private Shared RegistouURL As Boolean

    ''' <summary>
    ''' Estimates how many display lines a message occupies at the given pixel width: one per
    ''' explicit newline, plus extra lines for each segment whose measured width overflows. Null or
    ''' empty text gives 0.
    ''' </summary>
    Public Shared Function BuildNumLinhas(msg As String, f As Drawing.Font, width As Integer) As Integer
        If String.IsNullOrEmpty(msg) Then
            Return 0
        End If

        Dim MessageLines() As String = msg.Split({Environment.NewLine}, StringSplitOptions.None)
        Dim lineCount As Integer = MessageLines.Count
        ' estimate and sum the line wrapping
        For Each line As String In MessageLines
            Dim tsize = TextRenderer.MeasureText(line, f)
            ' Each wrap adds ceil(measured width / width) - 1 lines. For a width of 100, a
            ' 250-pixel line gives ceil(2.5) = 3, so 2 are added. An empty segment measures 0 and
            ' still counts once through the initial split count.
            Dim linestoadd = Math.Ceiling(tsize.Width / width)
            If linestoadd > 1 Then
                lineCount += linestoadd - 1
            End If
        Next
        Return lineCount

    End Function

    Public Shared Function GetBaseURL() As String
        If HttpContext.Current Is Nothing Then
            Return ""
        End If
        Dim url As String = HttpContext.Current.Request.Url.OriginalString.ToLower
        Dim firstPartUrl As String = url
        If url.Contains("route") Then
            Dim arr = Split(url, "route")
            firstPartUrl = arr(0)
        ElseIf url.Contains("inicial.wgx") Then
            Dim arr = Split(url, "inicial.wgx")
            firstPartUrl = arr(0)
        ElseIf url.Contains("api") Then
            Dim arr = Split(url, "api")
            firstPartUrl = arr(0)
        End If
        ' With no request context the result is "". When no marker matches, the whole lower-cased
        ' URL is returned.
        Return firstPartUrl
    End Function

    ''' <summary>
    ''' Removes inactive options from the list passed in and returns that same list, so the caller's
    ''' list is changed in place.
    ''' </summary>
    Public Shared Function GetModalidades(lista As List(Of Questionarios.OpcaoResposta)) As List(Of Questionarios.OpcaoResposta)
        Dim list = lista
        list.RemoveAll(Function(x) Not x.Ativo)
        Return lista
    End Function

    Public Shared Function GetDinamizadores() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        ' Maps each user ID to its profiles once, so the per-user check below is a dictionary
        ' lookup instead of a service call.
        Dim usersPerfisDict = PerfisUtilizadores.Get().ToDictionary(Function(k) k.IDUtilizador, Function(v) v.Perfis)
        For Each u As MembershipUser In InovarMembership.GetAllUsers()
            Dim userName = UserNameCache.GetUserFullName(u.ProviderUserKey)
            ' Users without a resolvable full name are left out.
            If userName = "" Then
                Continue For
            End If
            ' A user is kept when the user has a profile entry with a non-zero count (the Integer
            ' Count is converted to Boolean) and its key is not 5.
            If usersPerfisDict.ContainsKey(u.ProviderUserKey) AndAlso
               usersPerfisDict(u.ProviderUserKey).Count AndAlso
               u.ProviderUserKey <> 5 Then
                lista.Add(New Questionarios.OpcaoResposta With {.ID = u.ProviderUserKey, .Valor = userName})
            End If
        Next


        Return lista.OrderBy(Function(x) x.Valor).ToList
    End Function

    Public Shared Function GetAlunos() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        For Each t As Turma In TurmaService.Get(UserSession.Get.AnoLetivo)
            For Each a As AlunoNaTurma In t.Alunos
                ' The option ID is the student's process number. The label reads "process - name
                ' (year-level short name + class name)". Sorting is by this text, so process
                ' numbers order as strings, not numerically.
                lista.Add(New Questionarios.OpcaoResposta With {.ID = a.Processo, .Valor = a.Processo & " - " & a.Nome & " (" & t.Ano.NomeReduzido & t.Nome & ")"})
            Next
        Next
        Return lista.OrderBy(Function(x) x.Valor).ToList
    End Function


    Public Shared Function GetEscolas() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        For Each e As Escola In EscolaService.Get
            ' Inactive schools are not offered as options.
            If Not e.Inativa Then
                lista.Add(New Questionarios.OpcaoResposta With {.ID = e.Id, .Valor = e.Nome})
            End If

        Next
        Return lista.OrderBy(Function(x) x.Valor).ToList
    End Function

    Public Shared Function GetEquipas() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        For Each e As Equipa In EquipasService.Get(UserSession.Get.AnoLetivo)
            lista.Add(New Questionarios.OpcaoResposta With {.ID = e.Id, .Valor = e.Nome})
        Next
        Return lista.OrderBy(Function(x) x.Valor).ToList
    End Function

    ''' <summary>
    ''' Maps month number to Portuguese month name, added in school-year order from September to
    ''' August.
    ''' </summary>
    Public Shared Function HashMeses() As Dictionary(Of Integer, String)
        Dim hash As New Dictionary(Of Integer, String)
        hash.Add(9, "setembro")
        hash.Add(10, "outubro")
        hash.Add(11, "novembro")
        hash.Add(12, "dezembro")
        hash.Add(1, "janeiro")
        hash.Add(2, "fevereiro")
        hash.Add(3, "março")
        hash.Add(4, "abril")
        hash.Add(5, "maio")
        hash.Add(6, "junho")
        hash.Add(7, "julho")
        hash.Add(8, "agosto")
        Return hash
    End Function


    Public Shared Function Periodos(anoLetivo As Integer) As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        ' School years before 2019 use four fixed periods with IDs 0 to 3. From 2019 on, ID 0 "Ao
        ' longo do ano" is followed by the year's moments, each keyed by its own Id.
        If (anoLetivo < 2019) Then
            lista.Add(New Questionarios.OpcaoResposta With {.ID = 0, .Valor = "Ao longo do ano"})
            lista.Add(New Questionarios.OpcaoResposta With {.ID = 1, .Valor = "1.º Período"})
            lista.Add(New Questionarios.OpcaoResposta With {.ID = 2, .Valor = "2.º Período"})
            lista.Add(New Questionarios.OpcaoResposta With {.ID = 3, .Valor = "3.º Período"})
        Else
            lista.Add(New Questionarios.OpcaoResposta With {.ID = 0, .Valor = "Ao longo do ano"})
            Dim ListaMomentos = MomentosService.Get(anoLetivo)
            ' Both names refer to the list returned by MomentosService.Get. RemoveAll on one
            ' therefore empties the other of inactive moments before ForEach adds entries.
            Dim ListaMomentosAtivos = ListaMomentos
            ListaMomentosAtivos.RemoveAll(Function(x) Not x.Ativo)
            ListaMomentos.ForEach(Sub(x)
                                      lista.Add(New Questionarios.OpcaoResposta With {.ID = x.Id, .Valor = x.Designacao})
                                  End Sub)

        End If
        Return lista
    End Function

    Public Shared Function GetAnosComoResposta() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)


        ' Collects the distinct year-level IDs that have at least one class in the session's
        ' school year.
        Dim ListaAnos = New With {.AnosExistentes = TurmaService.Get(UserSession.Get.AnoLetivo).Select(Function(x) x.Ano.ID).Distinct}

        ' The order follows Anos.Level.All, not the order of the classes. Levels with no class
        ' this year are skipped.
        For Each a As Anos.Level In Anos.Level.All.Where(Function(x) ListaAnos.AnosExistentes.Contains(x.ID)).ToList
            lista.Add(New Questionarios.OpcaoResposta With {.ID = a.ID, .Valor = a.NomeReduzido})
        Next


        Return lista
    End Function

    Public Shared Function GetTurmasComoResposta() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        Dim ListaTurmas As List(Of Turma) = TurmaService.Get(UserSession.Get.AnoLetivo)
        For Each t As Turma In ListaTurmas
            lista.Add(New Questionarios.OpcaoResposta With {.ID = t.Id, .Valor = t.Ano.NomeReduzido & " - " & t.Nome})
        Next

        Return lista
    End Function

    ''' <summary>
    ''' The IDs are compared with each class's year-level ID, not the class ID. An empty list
    ''' applies no filter and returns every class of the year.
    ''' </summary>
    Public Shared Function GetTurmasComoResposta(ids As List(Of Integer)) As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        Dim ListaTurmas As List(Of Turma) = TurmaService.Get(UserSession.Get.AnoLetivo)
        If (ids.Count > 0) Then
            ListaTurmas = ListaTurmas.Where(Function(x) ids.Contains(x.Ano.ID)).ToList
        End If

        For Each t As Turma In ListaTurmas
            lista.Add(New Questionarios.OpcaoResposta With {.ID = t.Id, .Valor = t.Ano.NomeReduzido & " - " & t.Nome})
        Next

        Return lista
    End Function


    Public Shared Function Dias() As List(Of Questionarios.OpcaoResposta)
        Dim lista As New List(Of Questionarios.OpcaoResposta)
        ' Offers days 1 to 31 with ID and label both set to the day number, whatever the month.
        For i = 1 To 31
            lista.Add(New Questionarios.OpcaoResposta With {.ID = i, .Valor = i})
        Next

        Return lista
    End Function

    ''' <summary>
    ''' The IDs are month numbers with short Portuguese labels, listed from September to August.
    ''' Meses below uses the same IDs with full names.
    ''' </summary>
    Public Shared Function MesesAbreviado() As List(Of Questionarios.OpcaoResposta)
        Return New List(Of Questionarios.OpcaoResposta) From _
            {
                New Questionarios.OpcaoResposta With {.ID = 9, .Valor = "set"},
                New Questionarios.OpcaoResposta With {.ID = 10, .Valor = "out"},
                New Questionarios.OpcaoResposta With {.ID = 11, .Valor = "nov"},
                New Questionarios.OpcaoResposta With {.ID = 12, .Valor = "dez"},
                New Questionarios.OpcaoResposta With {.ID = 1, .Valor = "jan"},
                New Questionarios.OpcaoResposta With {.ID = 2, .Valor = "fev"},
                New Questionarios.OpcaoResposta With {.ID = 3, .Valor = "mar"},
                New Questionarios.OpcaoResposta With {.ID = 4, .Valor = "abr"},
                New Questionarios.OpcaoResposta With {.ID = 5, .Valor = "mai"},
                New Questionarios.OpcaoResposta With {.ID = 6, .Valor = "jun"},
                New Questionarios.OpcaoResposta With {.ID = 7, .Valor = "jul"},
                New Questionarios.OpcaoResposta With {.ID = 8, .Valor = "ago"}
            }
    End Function

    Public Shared Function Meses() As List(Of Questionarios.OpcaoResposta)
        Return New List(Of Questionarios.OpcaoResposta) From _
            {
                New Questionarios.OpcaoResposta With {.ID = 9, .Valor = "setembro"},
                New Questionarios.OpcaoResposta With {.ID = 10, .Valor = "outubro"},
                New Questionarios.OpcaoResposta With {.ID = 11, .Valor = "novembro"},
                New Questionarios.OpcaoResposta With {.ID = 12, .Valor = "dezembro"},
                New Questionarios.OpcaoResposta With {.ID = 1, .Valor = "janeiro"},
                New Questionarios.OpcaoResposta With {.ID = 2, .Valor = "fevereiro"},
                New Questionarios.OpcaoResposta With {.ID = 3, .Valor = "março"},
                New Questionarios.OpcaoResposta With {.ID = 4, .Valor = "abril"},
                New Questionarios.OpcaoResposta With {.ID = 5, .Valor = "maio"},
                New Questionarios.OpcaoResposta With {.ID = 6, .Valor = "junho"},
                New Questionarios.OpcaoResposta With {.ID = 7, .Valor = "julho"},
                New Questionarios.OpcaoResposta With {.ID = 8, .Valor = "agosto"}
            }
    End Function

    Public Shared Function GetPhysicalWebPath(ByRef myForm As Gizmox.WebGUI.Forms.Control) As String
        ' Appends a backslash to the mapped application folder and collapses any doubled
        ' backslash. This keeps exactly one trailing separator whether or not MapPath already
        ' ended with one.
        Return Replace(myForm.Context.Server.MapPath(myForm.Context.HttpContext.Request.ApplicationPath) & "\", "\\", "\")
    End Function


    ''' <summary>
    ''' Checks a user-typed time and, on success, rewrites the ByRef argument to "HH:MM". For
    ''' example, "9h5" becomes "09:05". Nothing (null) is treated as "" and is rejected.
    ''' </summary>
    Public Shared Function EHora(ByRef hora As String) As Boolean
        Dim h = Trim(TryGetValue(hora, ""))
        Dim sep = ":" 'Separador de horas e minutos permitidos.
        Dim hLimpa = Trim(h)
        ' The first non-digit character becomes the separator, so "9.30" or "9h30" split like
        ' "9:30". When every character is a digit, ":" is kept, the split gives one part, and the
        ' method returns False.
        Dim naoNumericos = hLimpa.Where(Function(x) Not IsNumeric(x))
        If naoNumericos.Count > 0 Then
            sep = naoNumericos.ElementAtOrDefault(0).ToString
        End If
        Dim horaminutos() = Split(h, sep)
        If horaminutos.Length < 2 Then
            Return False
        End If
        ' Only the first two parts are used, and each is left-padded to two digits. A third part,
        ' as in "10:20:30", is ignored.
        Dim _horas = horaminutos(0).PadLeft(2, "0")
        Dim _minutos = horaminutos(1).PadLeft(2, "0")
        'Se não for numérica nenhuma das componentes falha.
        If Not IsNumeric(_horas) OrElse Not IsNumeric(_minutos) Then
            Return False
        End If
        ' The range checks allow hours 0 to 24 and minutes 0 to 59. The parse below then rejects
        ' whatever is still not a valid time of day.
        If CDbl(_horas) < 0 OrElse CDbl(_horas) > 24 Then
            Return False
        End If
        If CDbl(_minutos) < 0 OrElse CDbl(_minutos) > 59 Then
            Return False
        End If
        ' The parsed value itself is discarded. This step only acts as a final validity test
        ' before the argument is overwritten.
        Try
            Dim testo = Date.Parse(StringExt.FormatWith("{0}:{1}", _horas, _minutos)).ToShortTimeString
        Catch
            Return False
        End Try
        hora = _horas & ":" & _minutos
        Return True
    End Function

    ''' <summary>
    ''' Returns the default for Nothing or DBNull.Value, so database nulls and missing objects can
    ''' be read in one call. Any other value is converted with CType and throws if it cannot be
    ''' converted to T.
    ''' </summary>
    Public Shared Function TryGetValue(Of T)(value As Object, defaultValue As T) As T

        ' if value == null or value == DBNull.Value

        If value Is Nothing OrElse value Is DBNull.Value Then
            Return defaultValue
        End If

        Return CType(value, T)

    End Function

    Public Shared Function VerificaDataNoAnoLetivo(data As DateTime, ano As Integer) As Boolean

        Dim inicioAno As New DateTime(ano, 9, 1)
        ' A school year runs from 1 September of the given year to 31 August of the next. For 2023
        ' that is 2023-09-01 to 2024-08-31.
        Dim terminoAno As New DateTime(ano + 1, 8, 31)
        Return data.IsBetween(inicioAno, terminoAno)

    End Function

    Public Shared Function URL() As String

        If HttpContext.Current Is Nothing Then
            DailyLogTaskPAAService.Log("HttpContext.Current null :: Utils.URL")
            Return ""
        End If

        If HttpContext.Current.Request Is Nothing Then
            DailyLogTaskPAAService.Log("HttpContext.Current.Request null :: Utils.URL")
            Return ""
        End If

        Dim req = HttpContext.Current.Request

        Dim u As Uri = req.Url
        ' Ensures a single trailing slash. "/paa" becomes "/paa/", and the root path "/" would
        ' become "//" before the Replace turns it back into "/".
        Dim applicationPATH = (req.ApplicationPath + "/").Replace("//", "/")
        Dim host As String

        ' Authority includes the port when it is not the scheme's default, so non-standard ports
        ' survive in the result.
        host = u.Authority

        ' Only the first successful call writes the URL to the daily log. The cases without a
        ' context or request log on every call and return "".
        If Not RegistouURL Then
            DailyLogTaskPAAService.Log(u.Scheme & "://" & host & applicationPATH)
            RegistouURL = True
        End If


        Return u.Scheme & "://" & host & applicationPATH
    End Function

    ''' <summary>
    ''' Concatenates the pages of each input PDF, in list order, into one new document and returns
    ''' the saved bytes. All input streams are disposed by the time the method returns.
    ''' </summary>
    Public Shared Function JuntarVariosPDFsNumSo(ListaPDFs As List(Of Stream)) As Byte()

        Using outputPdfDoc As New PdfDocument()

            Try
            For Each e As Stream In ListaPDFs

                ' Import mode is needed so pages from the source document can be added to another
                ' document.
                Using ms As PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(e, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)

                    For Each page In ms.Pages
                        outputPdfDoc.AddPage(page)
                    Next page
                End Using
                e.Dispose()
            Next
            Finally
                ' This runs even when a stream fails to open as a PDF, so the remaining streams
                ' are still released. Streams already disposed in the loop are disposed again
                ' here, which Stream.Dispose allows.
                For Each s As Stream In ListaPDFs
                    If s IsNot Nothing Then s.Dispose()
                Next
            End Try

            Using memoryStream As New MemoryStream()

                ' False leaves the memory stream open after saving, so its contents can be copied
                ' out with ToArray.
                outputPdfDoc.Save(memoryStream, False)
                Return memoryStream.ToArray()

            End Using
        End Using
    End Function
End Class
