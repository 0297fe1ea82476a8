' Builds an empty import template and imports rows of AnoLetivo, Ano, Turma, Escola, Processo and
' Aluno into stored records. Importa first collects the distinct school years and schools in the
' table and saves any school not yet stored. For each school year it then finds or creates the
' year, groups that year's rows into distinct Ano, Turma and Escola triples, finds or creates one
' class per triple, appends the rows' students and saves the class. A problem does not stop the
' import; each one adds a line to the returned text.
Imports System.Collections.Generic
Imports System.Data
Imports System.DirectoryServices
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Data
Imports PAAServices
Imports PAAServices.AnosLetivos
Imports PAAServices.Escolas
Imports PAAServices.Turmas

Public Class ImportacaoVM



    ''' <summary>
    ''' Column names match the fields Importa reads from each row, so a filled-in copy of this
    ''' template can be passed back to it.
    ''' </summary>
    Public Function GetExcel() As String

        Dim ExcelFile As New DataTable()
        ExcelFile.Columns.AddRange(New DataColumn() {
         New DataColumn("AnoLetivo",               GetType(String)),
         New DataColumn("Ano",               GetType(String)),
         New DataColumn("Turma",               GetType(String)),
         New DataColumn("Escola",               GetType(String)),
         New DataColumn("Processo",               GetType(String)),
         New DataColumn("Aluno",               GetType(String))
                                                     })
        ExcelFile.AcceptChanges()

        Return ExcelFile.ExportToExcel()

    End Function

    Public Function Importa(dt As DataTable) As String

        ' One line is appended per problem; an empty result means no row was reported.
        Dim erros As String = ""

        ' Stored years and schools are loaded once per call. Schools created below are added to
        ' lEscolas, so later lookups in this call find them.
        Dim lAnos = AnoLetivoService.Get
        Dim lEscolas = EscolaService.Get

        Dim importAnosLetivos = New List(Of Integer)
        Dim importEscolas = New List(Of String)
        Dim lAllAnos = Anos.Level.All.ToList

        ' The first pass only gathers distinct years and school names, so each is handled once
        ' however many rows share it.
        For Each r As DataRow In dt.Rows

            Dim anoLetivo = r.Try("AnoLetivo", 0)

            Dim escola = r.Try("Escola")

            If Not importAnosLetivos.Contains(anoLetivo) Then importAnosLetivos.Add(anoLetivo)

            If Not importEscolas.Contains(escola) Then importEscolas.Add(escola)

        Next

        For Each s As String In importEscolas

            ' Schools match ignoring case and surrounding spaces, so " Norte" and "NORTE" count as
            ' the same stored school.
            If lEscolas.Find(Function(x) x.Nome.ToUpper.Trim = s.ToUpper.Trim) Is Nothing Then

                lEscolas.Add(EscolaService.Save(New Escola With {.Nome = s}))

            End If

        Next

        For Each i As Integer In importAnosLetivos

            Dim lTurmas As New List(Of Turma)

            Dim ano = lAnos.Find(Function(x) x.AnoLetivoInteiro = i)

            ' A new year has no classes, so lTurmas stays empty and every class of that year is
            ' created below. Its text is the number, a slash and the third and fourth digits of
            ' the next number: 1234 gives "1234/35".
            If ano Is Nothing Then

                ano = AnoLetivoService.Save(New AnoLetivo With {.AnoLetivoInteiro = i, .AnoLetivoTexto = i & "/" & (i + 1).ToString.Substring(2, 2)}, UserSession.Get.Nome)

            Else

                lTurmas = TurmaService.Get(ano.AnoLetivoInteiro)

            End If

            Dim lRows = dt.Select("AnoLetivo = " & i)

            ' Each distinct triple of Ano, Turma and Escola within this year becomes one class.
            Dim condicoesAnoDaTurmaEscola As New List(Of Tuple(Of String, String, String))

            For Each r As DataRow In lRows

                Dim auxAno = r.Try("Ano")

                Dim auxTurma = r.Try("Turma")

                Dim auxEscs = r.Try("Escola")

                If condicoesAnoDaTurmaEscola.Find(Function(x) x.Item1 = auxAno And x.Item2 = auxTurma And x.Item3 = auxEscs) Is Nothing Then

                    condicoesAnoDaTurmaEscola.Add(New Tuple(Of String, String, String)(auxAno, auxTurma, auxEscs))

                End If

            Next

            For Each t As Tuple(Of String, String, String) In condicoesAnoDaTurmaEscola

                Dim anoTxt = t.Item1
                Dim turmaTxt = t.Item2
                Dim escolaTxt = t.Item3

                ' Ano that is not numeric text yields no level and is reported below.
                Dim anoNum As Integer
                Dim level = If(Integer.TryParse(anoTxt, anoNum), lAllAnos.Find(Function(x) x.ID = anoNum), Nothing)

                If level Is Nothing Then

                    erros += "A turma '" & turmaTxt & "' tem um ano '" & anoTxt & "' inválido;" & vbNewLine

                Else

                    ' An existing class matches on name, level and school.
                    Dim agoraXeTurma = lTurmas.Find(Function(x) x.Nome = turmaTxt And x.Ano.ID = level.ID AndAlso x.Escola IsNot Nothing AndAlso x.Escola.Nome.ToUpper.Trim = escolaTxt.ToUpper.Trim)

                    ' The school is looked up in lEscolas, which the school pass above has already
                    ' extended with every school named in the rows.
                    If agoraXeTurma Is Nothing Then

                        agoraXeTurma = TurmaService.Save(New Turma With {
                                                          .Ano = level,
                                                          .Nome = turmaTxt,
                                                          .AnoLetivo = i,
                                                          .Escola = lEscolas.Find(Function(x) x.Nome.ToUpper.Trim = escolaTxt.ToUpper.Trim),
                                                          .App = Application.PAA
                                                                         }
                                                       )

                    End If

                    ' Rows are matched back to the triple by exact text, the same comparison used
                    ' to build the triples.
                    Dim lRowysTurmas = lRows.Where(Function(x) x.Try("Ano") = anoTxt And x.Try("Turma") = turmaTxt And x.Try("Escola") = escolaTxt)

                    For Each r As DataRow In lRowysTurmas

                        Dim processo = r.Try("Processo")
                        Dim nomeAluno = r.Try("Aluno")

                        ' Duplicates are checked by Processo against the class's current list.
                        ' That list includes students added by earlier rows of this import, so a
                        ' Processo repeated within the file is also reported and skipped.
                        Dim aluno = agoraXeTurma.Alunos.Find(Function(x) x.Processo = processo)

                        If aluno IsNot Nothing Then

                            erros += "Já existe um aluno com o processo '" & processo & "';" & vbNewLine

                        Else

                            agoraXeTurma.Alunos.Add(New AlunoNaTurma With {.Processo = processo, .Nome = nomeAluno})

                        End If

                    Next

                    ' Each class is saved once after all its rows are applied, even an existing
                    ' class that gained no students.
                    agoraXeTurma = TurmaService.Save(agoraXeTurma)

                End If

            Next

        Next

        Return erros

    End Function

End Class
