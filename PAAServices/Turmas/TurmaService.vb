' Reads and writes classes in the Basico database. Every read goes through Le, which builds Turma
' objects from the Turma rows matching a WHERE fragment, then fills their students from AlunoTurma
' with a second query that reuses the same fragment and parameters. Save inserts or updates a
' class row and rewrites its student rows. Delete removes the students before the class. Levels
' and schools are resolved from dictionaries built in memory, so an unknown id gives an empty
' Level or Escola rather than Nothing.
Namespace Turmas

    ''' <summary>The classes (table Turma) and their students (table AlunoTurma).</summary>
    Partial Public Class TurmaService

        ''' <summary>The classes of a school year.</summary>
        Public Shared Function [Get](anoLetivo As Integer) As List(Of Turma)
            Return Le("WHERE Turma.AnoLetivo = @ano", New SqlParameter("@ano", anoLetivo))
        End Function

        ''' <summary>The class with this id in the application it came from; Nothing when there is none.</summary>
        Public Shared Function [Get](idTurma As Integer, app As Integer) As Turma
            ' The match is on the source id and App, not on the local Id; if several rows match,
            ' the first one by Nome and then Id is returned.
            Return Le("WHERE Turma.ExternalID = @id AND Turma.App = @app", New SqlParameter("@id", idTurma), New SqlParameter("@app", app)).FirstOrDefault()
        End Function

        Public Shared Function GetByIds(ids As IEnumerable(Of Integer)) As List(Of Turma)
            Dim lista = ids.Distinct().ToList()
            If lista.Count = 0 Then Return New List(Of Turma)
            ' Parameter names come from positions after Distinct, so any number of ids works: {7,
            ' 7, 3} becomes @id0 = 7 and @id1 = 3. An empty list returned early above, because "IN
            ' ()" would not be valid SQL.
            Dim p = lista.Select(Function(id, i) New SqlParameter("@id" & i, id)).ToArray()
            Return Le("WHERE Turma.Id IN (" & String.Join(", ", p.Select(Function(x) x.ParameterName)) & ")", p)
        End Function

        ''' <summary>Inserts (Id 0) or updates the class and replaces its students; returns it with its Id.</summary>
        Public Shared Function Save(t As Turma) As Turma
            ' A missing Ano or Escola is stored as 0, and a Nothing name as "". Both branches
            ' share the same parameter array.
            Dim p = {New SqlParameter("@id", t.Id), New SqlParameter("@ano", t.AnoLetivo), New SqlParameter("@nome", If(t.Nome, "")),
                     New SqlParameter("@idAno", If(t.Ano Is Nothing, 0, t.Ano.ID)), New SqlParameter("@idEscola", If(t.Escola Is Nothing, 0, t.Escola.Id)),
                     New SqlParameter("@app", t.App), New SqlParameter("@externalID", t.ExternalID), New SqlParameter("@dt", t.IdUtilizadorDT)}
            If t.Id = 0 Then
                ' The insert and LAST_INSERT_ID run in one command. The new key is written back
                ' into t.Id, so the student inserts below use it.
                t.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO Turma (AnoLetivo, Nome, IdAno, IdEscola, App, ExternalID, IdUtilizadorDT) " &
                                                 "VALUES (@ano, @nome, @idAno, @idEscola, @app, @externalID, @dt); SELECT LAST_INSERT_ID()", p))
            Else
                SQL.X(BdItem.Basico, "UPDATE Turma SET AnoLetivo = @ano, Nome = @nome, IdAno = @idAno, IdEscola = @idEscola, App = @app, " &
                                     "ExternalID = @externalID, IdUtilizadorDT = @dt WHERE Id = @id", p)
                ' The old students are cleared so the loop below replaces them instead of adding
                ' duplicates. A new class has none to clear.
                SQL.X(BdItem.Basico, "DELETE FROM AlunoTurma WHERE IdTurma = @id", New SqlParameter("@id", t.Id))
            End If
            ' A Nothing list becomes empty, so the loop runs and the returned Turma never has
            ' Nothing students.
            If t.Alunos Is Nothing Then t.Alunos = New List(Of AlunoNaTurma)
            For Each a In t.Alunos
                SQL.X(BdItem.Basico, "INSERT INTO AlunoTurma (IdTurma, Processo, Nome) VALUES (@id, @processo, @nome)",
                      New SqlParameter("@id", t.Id), New SqlParameter("@processo", If(a.Processo, "")), New SqlParameter("@nome", If(a.Nome, "")))
            Next
            Return t
        End Function

        Public Shared Sub Delete(t As Turma)
            ' Only t.Id is used; the students go first, then the class row.
            SQL.X(BdItem.Basico, "DELETE FROM AlunoTurma WHERE IdTurma = @id", New SqlParameter("@id", t.Id))
            SQL.X(BdItem.Basico, "DELETE FROM Turma WHERE Id = @id", New SqlParameter("@id", t.Id))
        End Sub

        Private Shared Function Le(filtro As String, ParamArray p() As SqlParameter) As List(Of Turma)
            Dim niveis = Anos.Level.All.ToDictionary(Function(x) x.ID)
            Dim mapaEscolas = Escolas.EscolaService.Get().ToDictionary(Function(x) x.Id)
            Dim turmas = SQL.Q(BdItem.Basico, "SELECT * FROM Turma " & filtro & " ORDER BY Nome, Id", p).Rows.Cast(Of DataRow).Select(
                Function(r) New Turma With {
                    .Id = CInt(r("Id")), .AnoLetivo = CInt(r("AnoLetivo")), .Nome = CStr(r("Nome")),
                    .Ano = If(niveis.ContainsKey(CInt(r("IdAno"))), niveis(CInt(r("IdAno"))), New Anos.Level),
                    .Escola = If(mapaEscolas.ContainsKey(CInt(r("IdEscola"))), mapaEscolas(CInt(r("IdEscola"))), New Escolas.Escola),
                    .App = CInt(r("App")), .ExternalID = CInt(r("ExternalID")), .IdUtilizadorDT = CInt(r("IdUtilizadorDT"))}).ToList()
            ' When no class matches, the student query is skipped.
            If turmas.Count = 0 Then Return turmas
            ' Joining Turma lets the same filtro, which names Turma columns, select only the
            ' students of the classes read above. ORDER BY a.Id keeps them in insertion order.
            Dim alunos = SQL.Q(BdItem.Basico, "SELECT a.IdTurma, a.Processo, a.Nome FROM AlunoTurma a INNER JOIN Turma ON Turma.Id = a.IdTurma " &
                                              filtro & " ORDER BY a.Id", p).Rows.Cast(Of DataRow).
                ToLookup(Function(r) CInt(r("IdTurma")), Function(r) New AlunoNaTurma With {.Processo = CStr(r("Processo")), .Nome = CStr(r("Nome"))})
            ' A lookup gives an empty sequence for a class without students, so each class gets a
            ' list.
            turmas.ForEach(Sub(t) t.Alunos = alunos(t.Id).ToList())
            Return turmas
        End Function

    End Class

    ''' <summary>The students of the classes.</summary>
    Public Class AlunoTurmaService

        ''' <summary>The name of the student with this process number; "" when unknown.</summary>
        Public Shared Function GetNomeAluno(processo As String) As String
            ' When the process number appears in several classes, the newest row (highest Id)
            ' wins. No row gives "".
            Dim nome = SQL.S(BdItem.Basico, "SELECT Nome FROM AlunoTurma WHERE Processo = @processo ORDER BY Id DESC LIMIT 1", New SqlParameter("@processo", processo))
            Return If(nome Is Nothing, "", CStr(nome))
        End Function

    End Class

End Namespace
