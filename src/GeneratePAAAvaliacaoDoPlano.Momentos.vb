Imports PAAServices

' The activity lists of the plan evaluation: one per term / moment.
Partial Public Class GeneratePAAAvaliacaoDoPlano

    ''' <summary>
    ''' Table of the activities of a term or moment (0 = all year long) with whether each was done.
    ''' Nothing when there are none.
    ''' </summary>
    Private Function GeraMomento(titulo As String, idMomento As Integer) As Relatorios.PAA.PAA_002Tabela
        Dim lista = GetDataSource(idMomento)
        If lista.Count = 0 Then Return Nothing

        Dim form As New Relatorios.PAA.PAA_002Tabela.Formula With {.Titulo = titulo}
        form.Tabela.Add({"N.º", "Designação", "Dinamizadores", "Realizada"})
        For Each a In lista.OrderBy(Function(x) x.Numero)
            form.Tabela.Add({CStr(a.Numero), a.Nome(), a.GetAnswer(Questionarios.Proposta.Dinamizadores), If(a.EstadoAtivade = Atividades.EstadoAtivade.Realizada, "Sim", "Não")})
        Next

        Dim tabela As New Relatorios.PAA.PAA_002Tabela(True)
        tabela.SetFormula(form)
        Return tabela
    End Function

End Class
