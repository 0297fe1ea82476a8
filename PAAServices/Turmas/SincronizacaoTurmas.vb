Namespace Turmas

    Partial Public Class TurmaService

        ''' <summary>
        ''' Synchronises the year's classes and students from the enabled student databases
        ''' (temAluno: PAAAlunos, temProfissional: PAProfissionais, temRecorrente: PAARecorrentes,
        ''' temEFA: PAAEFA). A synchronised class keeps App = the number of its source database
        ''' (BdItem) and ExternalID = its id there; its name, grade and students follow the
        ''' source, and the source's classes that are gone are removed. With sincDatas the year's
        ''' periods missing here are added from the first source.
        ''' The sources are read through these tables and columns: M_Turma (Id, Nome, Ano,
        ''' AnoLetivo), M_AlunoTurma (IdTurma, Processo, Nome), M_Periodo (AnoLetivo, Designacao,
        ''' Inicio, Fim).
        ''' </summary>
        Public Shared Sub SincTurmasEAlunos(anoLetivo As Integer, temAluno As Boolean, temProfissional As Boolean, temRecorrente As Boolean, temEFA As Boolean, sincDatas As Boolean)
            Dim fontes As New List(Of BdItem)
            If temAluno Then fontes.Add(BdItem.PAAAlunos)
            If temProfissional Then fontes.Add(BdItem.PAProfissionais)
            If temRecorrente Then fontes.Add(BdItem.PAARecorrentes)
            If temEFA Then fontes.Add(BdItem.PAAEFA)

            For Each fonte In fontes
                SincFonte(anoLetivo, fonte)
            Next
            If sincDatas AndAlso fontes.Count > 0 Then SincMomentos(anoLetivo, fontes(0))
        End Sub

        Private Shared Sub SincFonte(anoLetivo As Integer, fonte As BdItem)
            Dim pAno = New SqlParameter("@ano", anoLetivo)
            Dim turmasFonte = SQL.Q(fonte, "SELECT Id, Nome, Ano FROM M_Turma WHERE AnoLetivo = @ano", pAno).Rows.Cast(Of DataRow).ToList()
            Dim alunosFonte = SQL.Q(fonte, "SELECT a.IdTurma, a.Processo, a.Nome FROM M_AlunoTurma a INNER JOIN M_Turma t ON t.Id = a.IdTurma WHERE t.AnoLetivo = @ano", pAno).
                Rows.Cast(Of DataRow).ToLookup(Function(r) CInt(r("IdTurma")), Function(r) New AlunoNaTurma With {.Processo = CStr(r("Processo")), .Nome = CStr(r("Nome"))})
            Dim niveis = Anos.Level.All.ToDictionary(Function(x) x.ID)
            Dim locais = [Get](anoLetivo).Where(Function(t) t.App = CInt(fonte)).ToList()
            Dim escolaPorOmissao = Escolas.EscolaService.Get().FirstOrDefault(Function(e) Not e.Inativa)

            For Each r In turmasFonte
                Dim idExterno = CInt(r("Id"))
                Dim t = locais.FirstOrDefault(Function(x) x.ExternalID = idExterno)
                If t Is Nothing Then t = New Turma With {.AnoLetivo = anoLetivo, .App = CInt(fonte), .ExternalID = idExterno, .Escola = escolaPorOmissao}
                t.Nome = CStr(r("Nome"))
                If niveis.ContainsKey(CInt(r("Ano"))) Then t.Ano = niveis(CInt(r("Ano")))
                t.Alunos = alunosFonte(idExterno).ToList()
                Save(t)
            Next

            Dim idsFonte = turmasFonte.Select(Function(r) CInt(r("Id"))).ToList()
            For Each t In locais.Where(Function(x) Not idsFonte.Contains(x.ExternalID))
                Delete(t)
            Next
        End Sub

        Private Shared Sub SincMomentos(anoLetivo As Integer, fonte As BdItem)
            Dim lista = Momentos.MomentosService.Get(anoLetivo)
            Dim existentes = lista.Select(Function(m) m.Designacao.Trim().ToUpper()).ToList()
            For Each r As DataRow In SQL.Q(fonte, "SELECT Designacao, Inicio, Fim FROM M_Periodo WHERE AnoLetivo = @ano ORDER BY Inicio", New SqlParameter("@ano", anoLetivo)).Rows
                If existentes.Contains(CStr(r("Designacao")).Trim().ToUpper()) Then Continue For
                lista.Add(New Momentos.Momento With {.AnoLetivo = anoLetivo, .Designacao = CStr(r("Designacao")),
                                                        .Inicio = CDate(r("Inicio")), .Fim = CDate(r("Fim")), .Ativo = True})
            Next
            Momentos.MomentosService.Save(lista)
        End Sub

    End Class

End Namespace
