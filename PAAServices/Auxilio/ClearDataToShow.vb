Imports PAAServices.Questionarios

Namespace Auxilio

    ''' <summary>
    ''' Makes the data fit to be shown (a demonstration): every person's name becomes a neutral one
    ''' built from the record's id, and the teachers' contacts and documents are cleared. The plans,
    ''' activities and answers themselves stay.
    ''' </summary>
    Public Class ClearDataToShow

        Public Sub clear()
            SQL.X(BdItem.Basico, "UPDATE Utilizador SET Nome = CONCAT('Utilizador ', Id)")
            SQL.X(BdItem.Basico, "UPDATE Atividade SET NomeUtilizador = CONCAT('Utilizador ', IdUtilizador)")
            SQL.X(BdItem.Basico, "UPDATE AtividadeHistorico SET Utilizador = 'Utilizador'")
            SQL.X(BdItem.Basico, "UPDATE Professor SET Nome = CONCAT('Professor ', Id), NomeAbreviado = CONCAT('Prof. ', Id), Nif = '', BI = '', Email = '', Telefone = ''")
            SQL.X(BdItem.Basico, "UPDATE AlunoTurma SET Nome = CONCAT('Aluno ', Processo)")

            ' The answers that name users (dinamizadores, target users) and students keep their ids.
            SQL.X(BdItem.Basico, "UPDATE Resposta SET ValorText = CONCAT('Utilizador ', IdOpcao) WHERE IdOpcao IS NOT NULL AND IdPergunta IN (@p1, @p2, @p3)",
                  New SqlParameter("@p1", Proposta.Dinamizadores), New SqlParameter("@p2", Proposta.PublicoAlvoUtilizadores),
                  New SqlParameter("@p3", AutoAvaliacao.Dinamizadores))
            SQL.X(BdItem.Basico, "UPDATE Resposta SET ValorText = CONCAT('Aluno ', IdOpcao) WHERE IdOpcao IS NOT NULL AND IdPergunta IN (@p1, @p2)",
                  New SqlParameter("@p1", Proposta.Alunos), New SqlParameter("@p2", AutoAvaliacao.Alunos))

            Utilizadores.UserNameCache.ClearHashUtilizadores()
        End Sub

    End Class

End Namespace
