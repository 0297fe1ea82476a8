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

End Class
