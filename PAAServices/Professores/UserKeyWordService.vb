Namespace Professores

    ''' <summary>
    ''' Words shown after users' names in the pickers of a school year (table UserKeyWord), e.g.
    ''' the classes a user directs.
    ''' </summary>
    Public Class UserKeyWordService

        ''' <summary>The words of each user of the year, by user id (as text).</summary>
        Public Shared Function GetUserKeyWords(anoLetivo As Integer) As Dictionary(Of String, String)
            Return SQL.Q(BdItem.Basico, "SELECT IdUtilizador, Keywords FROM UserKeyWord WHERE AnoLetivo = @ano", New SqlParameter("@ano", anoLetivo)).
                Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("IdUtilizador")), Function(r) CStr(r("Keywords")))
        End Function

        ''' <summary>
        ''' Rebuilds the year's words from its classes (synchronised just before from the enabled
        ''' sources): each class director gets "DT" and the classes directed.
        ''' </summary>
        Public Shared Sub Sinc(anoLetivo As Integer, temAluno As Boolean, temProfissional As Boolean, temRecorrente As Boolean, temEFA As Boolean)
            SQL.X(BdItem.Basico, "DELETE FROM UserKeyWord WHERE AnoLetivo = @ano", New SqlParameter("@ano", anoLetivo))
            Dim porDiretor = Turmas.TurmaService.Get(anoLetivo).Where(Function(t) t.IdUtilizadorDT <> 0).GroupBy(Function(t) t.IdUtilizadorDT)
            For Each g In porDiretor
                Dim palavras = "DT " & String.Join(", ", g.Select(Function(t) t.Ano.NomeReduzido & t.Nome).OrderBy(Function(x) x))
                SQL.X(BdItem.Basico, "INSERT INTO UserKeyWord (AnoLetivo, IdUtilizador, Keywords) VALUES (@ano, @id, @palavras)",
                      New SqlParameter("@ano", anoLetivo), New SqlParameter("@id", g.Key), New SqlParameter("@palavras", palavras))
            Next
        End Sub

    End Class

End Namespace
