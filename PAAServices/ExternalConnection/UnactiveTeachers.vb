Namespace ExternalConnection

    ''' <summary>
    ''' The daily task that records the teachers whose user account has been deactivated (it exists but
    ''' is not approved), so that the manager is asked, at the next start, whether to take their
    ''' profiles away.
    ''' </summary>
    Public Class UnactiveTeachers

        Friend Const Chave As String = "ProfessoresQueForamDesativados"

        ''' <summary>One deactivated teacher: the name and when the deactivation was first seen.</summary>
        Friend Class AlteracaoEstado
            Public Property Nome As String
            Public Property DataAlteracao As Date
        End Class

        ''' <summary>
        ''' Keeps, under the key "ProfessoresQueForamDesativados" (user id -> name and date), every teacher
        ''' whose account is not approved; a teacher already listed keeps the first date, one whose account
        ''' is active again (or gone) leaves the list.
        ''' </summary>
        Public Shared Sub Run()
            Dim lista = If(ObjectPressister.DeSerializeModel(Of Dictionary(Of Integer, AlteracaoEstado))(Chave), New Dictionary(Of Integer, AlteracaoEstado))
            For Each id In Professores.ProfessorService.GetIDsUtilizadoresProfessores()
                Dim u = Utilizadores.InovarMembership.GetUser(id)
                If u Is Nothing OrElse u.IsApproved Then
                    lista.Remove(id)
                ElseIf Not lista.ContainsKey(id) Then
                    lista(id) = New AlteracaoEstado With {.Nome = Utilizadores.UserNameCache.GetUserFullName(id), .DataAlteracao = Now}
                End If
            Next
            ObjectPressister.SerializeModel(lista, Chave)
        End Sub

    End Class

End Namespace
