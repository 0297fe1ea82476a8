Namespace Professores

    ''' <summary>The teachers (table Professor, filled by the teachers' import).</summary>
    Public Class ProfessorService

        ''' <summary>The ids of the users that are teachers.</summary>
        Public Shared Function GetIDsUtilizadoresProfessores() As List(Of Integer)
            Return SQL.Q(BdItem.Basico, "SELECT DISTINCT IdUtilizador FROM Professor WHERE IdUtilizador IS NOT NULL", SQL.EmptyParam()).
                Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IdUtilizador"))).ToList()
        End Function

    End Class

End Namespace
