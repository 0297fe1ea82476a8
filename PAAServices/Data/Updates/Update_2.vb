Namespace Data.Updates

    ''' <summary>
    ''' Update 2: the school calendar's tables and the catalogue of grades (Anos.Level): the id
    ''' of a grade is its number, as the class import reads it; 0 is left for "no grade".
    ''' </summary>
    Public Class Update_2

        Public Shared Function Run() As State
            Return Registo.Aplica("Update_2", Sub()
                                                  Migrations.RunScript("03_anos.sql")
                                                  For ano = 1 To 12
                                                      SQL.X(BdItem.Basico, "INSERT IGNORE INTO AnoEscolaridade (Id, NomeReduzido, NomeLongo, OrdemDeVisualizacao) VALUES (@id, @reduzido, @longo, @ordem)",
                                                            New SqlParameter("@id", ano), New SqlParameter("@reduzido", ano & ".º"),
                                                            New SqlParameter("@longo", ano & ".º ano"), New SqlParameter("@ordem", ano))
                                                  Next
                                              End Sub)
        End Function

    End Class

End Namespace
