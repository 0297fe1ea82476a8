' Gathers the activities that belong on one class's PAA for a year and passes them to
' GeneratePAAObj.Build, which produces the data source. The class is looked up under the
' application matching the AppItem, and a missing class gives an empty data source.
Imports InovarMais.Core.Shared
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.Turmas
Imports InovarMais.Core.Extensions.Collections
Public Class GeneratePAATurmaObj
    Public Function Build(ano As Integer, idTurma As Integer, app As AppItem) As GeneratePAAObj.DataSource

        Dim atividades = AtividadeService.GetAllDataImpressaoPAA(ano, True)

        ' Any other AppItem falls back to INOVARSAAS. The chosen value is also matched against
        ' each activity's class entries.
        Dim apps As Application = Application.INOVARSAAS
        If app = AppItem.InovarAlunos Then apps = Application.INOVARALUNOS
        If app = AppItem.InovarJuventude Then apps = Application.INOVARJUVENTUDE
        If app = AppItem.InovarDiretor Then apps = Application.INOVARDIRETOR
        If app = AppItem.InovarPais Then apps = Application.INOVARPAIS

        Dim allAtividades = New List(Of Atividade)

        Dim t = TurmaService.Get(idTurma, apps)
        If t Is Nothing Then
            Return New GeneratePAAObj.DataSource()
        Else
            Dim alunosOpcoes As List(Of String)

            For Each a In atividades
                ' An empty Anos or Turmas list means no restriction. A non-empty one must contain
                ' this class's year, or an entry with this application and class ID.
                If a.Anos.Any AndAlso Not a.Anos.Select(Function(x) x.ID).Contains(t.Ano.ID) Then Continue For
                If a.Turmas.Any AndAlso Not a.Turmas.Any(Function(f) f.App = apps And f.ExternalID = idTurma) Then Continue For
                ' The activity is skipped only when its student answer IDs share none of the
                ' class's Processo values. With no such answers it passes this check.
                If a.Alunos.Any Then
                    Dim alunosAvaliados As IEnumerable(Of String) = t.Alunos.Select(Function(x) x.Processo)
                    Dim qAlunos As List(Of Questionarios.PerguntaComRespostas.Resposta) = a.Questionario.Try(Questionarios.Proposta.Alunos, DirectCast(Nothing, List(Of Questionarios.PerguntaComRespostas.Resposta)))
                    If qAlunos IsNot Nothing AndAlso qAlunos.Any Then
                        alunosOpcoes = qAlunos.Select(Function(x) x.ID).ToList
                        If Not alunosOpcoes.Intersect(alunosAvaliados).Any Then Continue For
                    End If
                End If
                ' Even after passing every filter, only activities whose target audience includes
                ' students are kept.
                If a.PublicoAlvo.Contains(Publico.Alunos) Then allAtividades.Add(a)
            Next
            Return New GeneratePAAObj().Build(allAtividades, ano)
        End If


    End Function

End Class
