' Imports a spreadsheet of students into classes for a given school year. The table's Turma,
' ProcessoNr and Nome columns are read. The school year and at least one school are created first
' if they are missing. Then each distinct class label is split into a year level and a class name,
' and the class is found or created. Each row's student is added unless that class already has the
' process number, and the class is saved. Problems do not stop the import: each one adds a line to
' the returned text, so an empty result means no problems.
Imports Inovar.Mais.PAA.WebPAA.Coordenacao
Imports PAAServices
Imports System.Collections.Generic
Imports PAAServices.Projetos
Imports System
Imports InovarMais.Core.Extensions.Data

Public Class ImportacaoVMMadeira

    Public Function Importa(dt As DataTable, anoLetivo As Integer) As String
        Dim retorno As String = ""

        Dim listaAnosLetivos As List(Of AnosLetivos.AnoLetivo) = AnosLetivos.AnoLetivoService.Get()
        Dim listaEscolas As List(Of Escolas.Escola) = PAAServices.Escolas.EscolaService.Get()
        Dim anos As List(Of PAAServices.Anos.Level) = PAAServices.Anos.Level.All.ToList

        If Not listaEscolas.Any Then
            Dim dados As DadosEscola.DadosEscola = PAAServices.DadosEscola.DadosEscolaService.Get()
            listaEscolas.Add(PAAServices.Escolas.EscolaService.Save(New Escolas.Escola With {.Nome = dados.Nome}))
        End If

        Dim selectedTurmas As New List(Of Turmas.Turma)
        ' Existing classes are only loaded when the school year already exists. For a newly
        ' created year, selectedTurmas stays empty, so every class in the file is created.
        Dim al = listaAnosLetivos.Find(Function(x) x.AnoLetivoInteiro = anoLetivo)
        If al Is Nothing Then
            ' The text form joins the year with the last two digits of the next year, so 2023
            ' becomes "2023/24".
            al = AnosLetivos.AnoLetivoService.Save(New AnosLetivos.AnoLetivo With {.AnoLetivoInteiro = anoLetivo, .AnoLetivoTexto = anoLetivo & "/" & (anoLetivo + 1).ToString.Substring(2, 2)},
                                                 UserSession.Get.Nome)
        Else
            selectedTurmas = Turmas.TurmaService.Get(al.AnoLetivoInteiro)
        End If

        'Primeiro criar turmas que não existam
        Dim nomesTurmas As New List(Of String)
        For Each row As DataRow In dt.Rows
            ' Collects each distinct label once, so that every class is found, created and saved a
            ' single time however many rows it has.
            Dim nomeTurma As String = DataRows.Try(row, "Turma")
            If Not nomesTurmas.Any(Function(x) x = nomeTurma) Then
                nomesTurmas.Add(nomeTurma)
            End If
        Next
        For Each turma As String In nomesTurmas
            ' A label such as "5ºA" splits into "5" and "A". A label with no "º" or with more than
            ' one yields a part count other than two and is reported.
            Dim turmaNome As String() = turma.Split("º"c)
            If turmaNome.Count <> 2 Then
                retorno += "A turma '" & turma & "' é inválido;" & vbNewLine
                Continue For
            End If

            ' The year part is matched with ".º" appended, so "5" is looked up as "5.º".
            Dim ano = anos.Find(Function(x) x.NomeReduzido = turmaNome(0) & ".º")
            If ano Is Nothing Then
                retorno += "A turma '" & turma & "' tem um ano '" & turmaNome(0) & "º' inválido;" & vbNewLine
                Continue For
            End If

            Dim myTurma = selectedTurmas.Find(Function(x) x.Nome = turmaNome(1) And x.Ano.ID = ano.ID)
            If myTurma Is Nothing Then
                ' New classes are attached to the first school in the list, which the earlier step
                ' guarantees exists.
                myTurma = Turmas.TurmaService.Save(New Turmas.Turma With {.Ano = ano, .Nome = turmaNome(1), .AnoLetivo = anoLetivo, .Escola = listaEscolas.FirstOrDefault, .App = Application.PrimeiraInfancia})
            End If

            For Each row In dt.Select.Where(Function(x) DataRows.Try(x, "Turma") = turma)
                Dim processo As String = DataRows.Try(row, "ProcessoNr")
                Dim nome As String = DataRows.Try(row, "Nome")

                ' Students added earlier in this loop are already in the list, so a process number
                ' repeated within the same class in the file is also reported and skipped.
                Dim existente As Turmas.AlunoNaTurma = myTurma.Alunos.Find(Function(x) x.Processo = processo)
                If existente IsNot Nothing Then
                    retorno += "Já existe um aluno com o processo '" & processo & "';" & vbNewLine
                    Continue For
                End If

                Dim newAluno = New Turmas.AlunoNaTurma() With {.Processo = processo, .Nome = nome}
                myTurma.Alunos.Add(newAluno)
            Next

            myTurma = Turmas.TurmaService.Save(myTurma)
        Next

        Return retorno
    End Function
End Class
