' Produces a printable PAA document for one class. Loads the year's activities, keeps those that
' apply to the class's year level and to the class itself, resolves the period from an optional
' name, and returns the bytes built by GeneratePAA.Build.
Imports InovarMais.Core.Shared

Public Class GeneratePAATurma

    Public Function Build(ano As Integer, idTurma As Integer, app As AppItem, ByVal tipo As ImpressoesHelper.TipoDoc, filtragemDados As TipoDadosRelatorioPAA, textos As Boolean, organizacao As OrganizacaoRelatorioPAA, periodo As Periodo, nomePeriodo As String) As Byte()
        Dim aux = PAAServices.Atividades.AtividadeService.GetAllDataImpressaoPAA(ano, True)

        Dim atividades As New List(Of PAAServices.Atividades.Atividade)

        ' Any AppItem not matched below keeps the Internato default.
        Dim aplicacao As Application = Application.Internato

        If app = AppItem.Infantario Then
            aplicacao = Application.Infantario
        End If
        If app = AppItem.ProfissionalPriv Then
            aplicacao = Application.EnsinoProfissional
        End If
        If app = AppItem.Externato Then
            aplicacao = Application.Externato
        End If
        If app = AppItem.Creche Then
            aplicacao = Application.Creche
        End If

        Dim turma = PAAServices.Turmas.TurmaService.Get(idTurma, aplicacao)

        For Each atividade In aux
            ' When the class is not found, no activity is kept and the report is built from an
            ' empty list.
            If turma Is Nothing Then
                Exit For
            End If
            ' An empty Anos or Turmas list means the activity applies to every year or class; Anos
            ' {5, 6} with a class in year 7 is skipped.
            If atividade.Anos().Any() Then
                If Not atividade.Anos().Select(Function(x) x.ID).Contains(turma.Ano.ID) Then
                    Continue For
                End If
            End If

            If atividade.Turmas().Any() Then
                If Not atividade.Turmas().Any(Function(f) f.App = aplicacao And f.ExternalID = idTurma) Then
                    Continue For
                End If
            End If

            atividades.Add(atividade)
        Next

        ' A non-empty name overrides the periodo argument: "Global" selects all periods, otherwise
        ' the moment with that designation supplies its Id; an unmatched name leaves periodo
        ' unchanged.
        If Not String.IsNullOrEmpty(nomePeriodo) Then
            Dim momentos = PAAServices.Momentos.MomentosService.Get(ano)
            If nomePeriodo = "Global" Then
                periodo = Periodo.Todos
            Else
                Dim momento = momentos.FirstOrDefault(Function(x) x.Designacao = nomePeriodo)
                If Not momento Is Nothing Then
                    periodo = CType(momento.Id, Periodo)
                End If
            End If
        End If

        Return New GeneratePAA().Build(atividades, ano, tipo, filtragemDados, textos, organizacao, periodo)
    End Function

End Class
