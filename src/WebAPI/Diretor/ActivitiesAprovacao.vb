Namespace WebAPI.Diretor

    Partial Public Class Activities

        ''' <summary>
        ''' An activity waiting for the director's approval: not deleted and submitted or validated
        ''' (the ones AtividadeService.CheckDataToBeAproved counts).
        ''' </summary>
        Private Function IsAprovalActivitie(a As PAAServices.Atividades.Atividade) As Boolean
            Return Not a.Deleted AndAlso (a.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Submetida OrElse a.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Validada)
        End Function

    End Class

End Namespace
