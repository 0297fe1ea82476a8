' Loads one year's activities that are linked to a given structure and holds them for display. On
' update, it rewrites the structure text answer of the supplied activities to the structure's
' current name. It then adds a dated entry with the user's name to that structure's history and
' saves the structure.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions

Public Class ReplicarVM
    Dim lAtiv As List(Of PAAServices.Atividades.Atividade)
    ''' <summary>
    ''' Kept as text so it can be compared with answer IDs, and converted with CInt in Update, which
    ''' throws if it is not numeric.
    ''' </summary>
    Dim questionId As String

    Public Sub New(ano As Integer, id As String)
        questionId = id
        lAtiv = PAAServices.Atividades.AtividadeService.GetAllData(ano, False)
        ' Only the first Estrutura answer is compared; an activity with no such answer is
        ' removed.
        lAtiv.RemoveAll(Function(x) x.Questionario(PAAServices.Questionarios.Proposta.Estrutura).Select(Function(f) f.ID).FirstOrDefault <> id)
    End Sub

    Public Function [Get]() As List(Of PAAServices.Atividades.Atividade)
        ' Returns the same list instance, so changes the caller makes are seen here.
        Return lAtiv
    End Function

    Public Sub Update(lista As List(Of PAAServices.Atividades.Atividade))
        Dim Estrutura = PAAServices.Estruturas.EstruturaService.GetById(CInt(questionId))
        PAAServices.Atividades.AtividadeService.UpdateAllValorTextAnswers(PAAServices.Questionarios.Proposta.Estrutura, Estrutura.Nome,
                                                                          lista.Select(Function(x) x.Id).Distinct.ToList)
        Dim est = PAAServices.Estruturas.EstruturaService.GetById(CInt(questionId))
        ' A stored structure may have no history list yet, so one is created before the entry is
        ' added.
        If est.Historico Is Nothing Then est.Historico = New List(Of String)
        ' The count uses lista.Count, not the distinct IDs; for example, three entries with one
        ' repeated are recorded as 3 even though 2 activities were updated.
        est.Historico.Add("Foi alterada a designação da estrutura em " & lista.Count & " atividades a " &
                          Now.To_ddmmyyyyhhmmss & " por " & UserSession.Get.Nome & ".")
        PAAServices.Estruturas.EstruturaService.Save(est)
    End Sub

End Class
