Imports PAAServices.Atividades

Public Class Permissoes

    ''' <summary>
    ''' Every profile gets all eleven keys, so callers can index any key without checking that it
    ''' exists. Unlisted profile numbers keep the defaults: only history and print are allowed.
    ''' </summary>
    Function GetAllICanDo(perfil As Integer) As Dictionary(Of String, Boolean)
        Dim result As New Dictionary(Of String, Boolean)
        result("funcEditar") = False
        result("funcApagar") = False
        result("funcAvaliar") = False
        result("funcAprovar") = False
        result("funcDevolver") = False
        result("funcPublicar") = False
        result("funcDespublicar") = False
        result("funcCancelar") = False
        ' History and print are the only actions granted before the profile switch.
        result("funcHistorico") = True
        result("funcImprimir") = True
        result("funcLock") = False

        Select Case perfil
            Case 1
                result("funcEditar") = True
                result("funcApagar") = True
                result("funcAvaliar") = True
                result("funcCancelar") = True
                result("funcLock") = True
            Case 3
                result("funcAprovar") = True
                result("funcDevolver") = True
                result("funcCancelar") = True
            Case 2
                result("funcApagar") = True
                result("funcAprovar") = True
                result("funcEditar") = True
                result("funcDevolver") = True
                ' Publish and unpublish are granted only to profile 2.
                result("funcPublicar") = True
                result("funcDespublicar") = True
                result("funcCancelar") = True
                result("funcLock") = True
            Case 4
                result("funcApagar") = True
        End Select

        Return result
    End Function

    ''' <summary>
    ''' The rights on one activity: what the profile can do (GetAllICanDo), kept only in the states
    ''' where the action applies. Drafts, returned and pending proposals are edited and deleted, and
    ''' approved ones edited after approval; pending proposals are approved, validated (Validador:
    ''' submitted ones only) or returned, and evaluated ones taken back to approved; approved activities
    ''' are evaluated, and approved or evaluated ones published and closed to the participants'
    ''' evaluation; cancelling is for the proposals not yet realised; a Gestor deletes in any state.
    ''' </summary>
    Function GetPermissions(perfil As Integer, estado As EstadoAtivade) As Dictionary(Of String, Boolean)
        Dim result = GetAllICanDo(perfil)
        Dim emEstado = Function(estados As EstadoAtivade()) estados.Contains(estado)
        result("funcEditar") = result("funcEditar") AndAlso emEstado({EstadoAtivade.Nova, EstadoAtivade.Submetida, EstadoAtivade.Validada, EstadoAtivade.Devolvida, EstadoAtivade.Aprovada})
        result("funcApagar") = result("funcApagar") AndAlso (perfil = 4 OrElse emEstado({EstadoAtivade.Nova, EstadoAtivade.Submetida, EstadoAtivade.Validada, EstadoAtivade.Devolvida}))
        result("funcAvaliar") = result("funcAvaliar") AndAlso emEstado({EstadoAtivade.Aprovada})
        result("funcAprovar") = result("funcAprovar") AndAlso If(perfil = 3, emEstado({EstadoAtivade.Submetida}), emEstado({EstadoAtivade.Submetida, EstadoAtivade.Validada}))
        result("funcDevolver") = result("funcDevolver") AndAlso emEstado({EstadoAtivade.Submetida, EstadoAtivade.Validada, EstadoAtivade.Avaliada})
        result("funcPublicar") = result("funcPublicar") AndAlso emEstado({EstadoAtivade.Aprovada, EstadoAtivade.Avaliada})
        result("funcDespublicar") = result("funcDespublicar") AndAlso emEstado({EstadoAtivade.Aprovada, EstadoAtivade.Avaliada})
        result("funcCancelar") = result("funcCancelar") AndAlso emEstado({EstadoAtivade.Submetida, EstadoAtivade.Validada, EstadoAtivade.Devolvida, EstadoAtivade.Aprovada})
        result("funcLock") = result("funcLock") AndAlso emEstado({EstadoAtivade.Aprovada, EstadoAtivade.Avaliada})
        Return result
    End Function

End Class
