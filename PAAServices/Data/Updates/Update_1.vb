Namespace Data.Updates

    ''' <summary>Update 1: the school's tables and its single settings row (Id 1), with the defaults.</summary>
    Public Class Update_1

        Public Shared Function Run() As State
            Return Registo.Aplica("Update_1", Sub()
                                                  Migrations.RunScript("02_escola.sql")
                                                  SQL.X(BdItem.Basico, "INSERT IGNORE INTO DadosEscola (Id) VALUES (@id)", New SqlParameter("@id", DadosEscola.DadosEscolaService.IdDadosEscola))
                                              End Sub)
        End Function

    End Class

End Namespace
