Namespace ExternalConnection

    ''' <summary>Stores the classes (with their students) that the WinGA app posts.</summary>
    Public Class ClassImport

        ''' <summary>A class as posted: its id in the posting application (App), its grade (Ano = Level id) and school (by name).</summary>
        Public Class ImpTurma
            Public Property Id As Integer
            Public Property Nome As String = ""
            Public Property AnoLetivo As Integer
            Public Property Ano As Integer
            Public Property Escola As String = ""
            Public Property App As Integer
            Public Property Alunos As New List(Of ImpAluno)
        End Class

        Public Class ImpAluno
            Public Property Processo As String = ""
            Public Property Nome As String = ""
        End Class

        ''' <summary>
        ''' Adds each class, or updates the one already stored with the same year, App and id (its
        ''' students are replaced by the posted ones).
        ''' </summary>
        Public Shared Sub ImportClasses(l As List(Of ImpTurma))
            If l Is Nothing Then Return
            Dim escolas = Global.PAAServices.Escolas.EscolaService.Get()
            For Each i In l
                Dim t = Turmas.TurmaService.Get(i.AnoLetivo).Find(Function(x) x.App = i.App AndAlso x.ExternalID = i.Id)
                If t Is Nothing Then t = New Turmas.Turma With {.AnoLetivo = i.AnoLetivo, .App = i.App, .ExternalID = i.Id}
                t.Nome = If(i.Nome, "")
                t.Ano = Anos.Level.GetLevelByID(i.Ano)
                t.Escola = escolas.Find(Function(e) e.Nome.Trim.ToUpper = If(i.Escola, "").Trim.ToUpper)
                t.Alunos = If(i.Alunos, New List(Of ImpAluno)).Select(Function(a) New Turmas.AlunoNaTurma With {.Processo = a.Processo, .Nome = a.Nome}).ToList
                Turmas.TurmaService.Save(t)
            Next
        End Sub

    End Class

End Namespace
