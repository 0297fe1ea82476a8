Namespace Data.Updates

    ''' <summary>Update 0: the users' tables (names, profiles, teachers, keywords).</summary>
    Public Class Update_0

        Public Shared Function Run() As State
            Return Registo.Aplica("Update_0", Sub() Migrations.RunScript("01_utilizadores.sql"))
        End Function

    End Class

End Namespace
