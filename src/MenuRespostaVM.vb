' Loads the current plan's activities, keeps those visible to the signed-in user, and exposes them
' with the analysis questionnaire for the current school year. Column-visibility preferences are
' read and saved through ObjectPressister under a key built from a name and the user's id.
Imports InovarMais.Core.Extensions
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.Questionarios
Public Class MenuRespostaVM
    Dim lAtividades As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade)
    Dim hashNomesUtilizadores As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
    Sub New()

        lAtividades = AtividadeService.Get(UserSession.Get().currentPlano.Id)

        ' The removals run before GetAnalysisData, so analysis data is loaded only for activities
        ' that are concluded, published and aimed at the current user.
        lAtividades.RemoveAll(Function(x) x.EstadoAtivade <> EstadoAtivade.Concluido)
        lAtividades.RemoveAll(Function(x) Not x.Publicado)
        lAtividades.RemoveAll(Function(x) Not x.ListaIdUtilizadorPublicoAlvo.Any(Function(f) f = UserSession.Get.IDUtilizador))
        lAtividades.ForEach(Sub(a) a.GetAnalysisData(True))

    End Sub

    Function GetAwsomeData() As List(Of Atividade)
        Return lAtividades
    End Function

    Function GetVisibilidade(nome As String) As Dictionary(Of String, Boolean)
        Dim lV = PAAServices.ObjectPressister.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(nome))
        ' Gives an empty dictionary rather than Nothing when no preferences were stored.
        If lV Is Nothing Then lV = New Dictionary(Of String, Boolean)
        Return lV
    End Function

    Sub SaveVisibilidade(lV As Dictionary(Of String, Boolean), nome As String)
        PAAServices.ObjectPressister.SerializeModel(Of Dictionary(Of String, Boolean))(lV, GetKeyPreferencias(nome))
    End Sub

    Private Function GetKeyPreferencias(name) As String
        ' For name "Grelha" and user 7 the key is "PreferenciasVisibilidadeColunas#Grelha#7", so
        ' each pair of name and user gets its own entry.
        Return "{0}#{1}#{2}".FormatWith("PreferenciasVisibilidadeColunas", name, UserSession.Get().IDUtilizador)
    End Function

    Public Function GetColumnsHash() As List(Of PAAServices.Questionarios.Pergunta)
        Return AnalysisHelper.GetAnalysisQuestionary(UserSession.Get.AnoLetivo)
    End Function
End Class
