Namespace Data.Updates

    ''' <summary>Update 3: the tables of pedagogical structures and teams.</summary>
    Public Class Update_3

        Public Shared Function Run() As State
            Return Registo.Aplica("Update_3", Sub() Migrations.RunScript("04_estruturas.sql"))
        End Function

    End Class

End Namespace
