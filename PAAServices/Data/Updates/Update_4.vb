Namespace Data.Updates

    ''' <summary>Update 4: the licence table, which the login form fills with the demo licence on its first visit.</summary>
    Public Class Update_4

        Public Shared Function Run() As State
            Return Registo.Aplica("Update_4", Sub() Migrations.RunScript("05_licenca.sql"))
        End Function

    End Class

End Namespace
