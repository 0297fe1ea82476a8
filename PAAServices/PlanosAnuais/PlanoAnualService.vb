' Reads and writes the annual plans with their child rows: objectives, section texts, attachments
' and recovered plurianual activities. Carrega loads the matching plans, then fills the children
' of all of them with one query per child table, matching rows to plans by IdPlanoAnual. Save
' writes the plan row, then deletes and reinserts every objective and text, so the lists on the
' object become the stored state. Delete removes a plan's activities with their answers, history
' and files before the plan's own rows. The remaining methods rename objective answers, keep
' attachment publication records and record recovered activities.
Imports Newtonsoft.Json
Imports PAAServices.Atividades

Namespace PlanosAnuais

    ''' <summary>The annual plans (one per school year) with their objectives, texts and attachments.</summary>
    Public Class PlanoAnualService

        ''' <summary>
        ''' Value stored in TextoPlano.Layout; Carrega uses it to choose which text list a row goes
        ''' into, and Save writes each list with its own value. Changing these numbers would send
        ''' rows already stored into the wrong list.
        ''' </summary>
        Private Enum LayoutTexto
            PAA = 1
            PAA2019 = 2
            Avaliacao = 3
        End Enum

#Region "Plans"

        ''' <summary>
        ''' The condition is joined into the SQL text, so callers pass fixed text that refers to the
        ''' alias p, with values given as parameters. Plans come back ordered by AnoLetivo.
        ''' </summary>
        Private Shared Function Carrega(condicao As String, ParamArray ps() As SqlParameter) As List(Of PlanoAnual)
            Dim planos As New List(Of PlanoAnual)
            For Each r As DataRow In Consulta("SELECT * FROM PlanoAnual p WHERE " & condicao & " ORDER BY AnoLetivo", ps).Rows
                ' The column holds the dictionary as JSON text; an empty value gives an empty
                ' dictionary instead of being deserialised.
                Dim equivalencias = Str(r, "EquivalenciasPAA")
                planos.Add(New PlanoAnual With {
                    .Id = Int(r, "Id"), .Nome = Str(r, "Nome"), .AnoLetivo = Int(r, "AnoLetivo"),
                    .AceitaPropostas = Bool(r, "AceitaPropostas"), .AceitaAvaliacoes = Bool(r, "AceitaAvaliacoes"),
                    .DisponovelParaConsulta = Bool(r, "DisponivelParaConsulta"), .DisponovelParaCalendario = Bool(r, "DisponivelParaCalendario"),
                    .EnviarNotificacoes = Bool(r, "EnviarNotificacoes"),
                    .EquivalenciasPAA = If(equivalencias = "", New Dictionary(Of String, String), JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(equivalencias)),
                    .inicio1p = DataN(r, "Inicio1P"), .fim1p = DataN(r, "Fim1P"),
                    .inicio2p = DataN(r, "Inicio2P"), .fim2p = DataN(r, "Fim2P"),
                    .inicio3p = DataN(r, "Inicio3P"), .fim3p = DataN(r, "Fim3P")})
            Next
            ' Returning here avoids building an IN () clause with no ids.
            If planos.Count = 0 Then Return planos

            ' Maps each id to the same plan object held in the list, so children added through
            ' porId show up in the returned plans.
            Dim porId = planos.ToDictionary(Function(p) p.Id)
            Dim psIds As New List(Of SqlParameter)
            ' Builds one placeholder per plan id, prefixed "p", and appends the matching
            ' parameters to psIds. The same inIds text and parameter list serve the three child
            ' queries below, so each query gets its own array copy.
            Dim inIds = ListaParametros("p", porId.Keys.Cast(Of Object), psIds)
            For Each r As DataRow In Consulta("SELECT * FROM ObjetivoPlanoAnual WHERE IdPlanoAnual IN (" & inIds & ") ORDER BY Ordem, Id", psIds.ToArray()).Rows
                porId(Int(r, "IdPlanoAnual")).Objetivos.Add(New ObjetivoPlanoAnual With {.Sigla = Str(r, "Sigla"), .Descricao = Str(r, "Descricao"), .Ordem = Int(r, "Ordem")})
            Next
            For Each r As DataRow In Consulta("SELECT * FROM TextoPlano WHERE IdPlanoAnual IN (" & inIds & ") ORDER BY Id", psIds.ToArray()).Rows
                Dim p = porId(Int(r, "IdPlanoAnual"))
                ' There is no Case Else, so a row whose Layout is not 1, 2 or 3 is left out of
                ' every list.
                Select Case CType(Int(r, "Layout"), LayoutTexto)
                    Case LayoutTexto.PAA
                        p.TextosPAA.Add(New TextoPlano With {.IdTipoTexto = Int(r, "IdTipoTexto"), .TituloText = Str(r, "TituloText"), .TextoText = Str(r, "TextoText")})
                    Case LayoutTexto.PAA2019
                        p.TextosPAA2019.Add(New TextoPlano2019 With {.IdMomento = Int(r, "IdMomento"), .IdTipoTexto = Int(r, "IdTipoTexto"), .TituloText = Str(r, "TituloText"), .TextoText = Str(r, "TextoText")})
                    Case LayoutTexto.Avaliacao
                        p.TextosAvaliacaoPAA.Add(New TextoPlano With {.IdTipoTexto = Int(r, "IdTipoTexto"), .TituloText = Str(r, "TituloText"), .TextoText = Str(r, "TextoText")})
                End Select
            Next
            ' Only the file ids are loaded here; GetAnexosPlano reads the file data and
            ' publication records.
            For Each r As DataRow In Consulta("SELECT IdPlanoAnual, IdFicheiro FROM AnexoPlano WHERE IdPlanoAnual IN (" & inIds & ") ORDER BY Id", psIds.ToArray()).Rows
                porId(Int(r, "IdPlanoAnual")).Anexos.Add(Int(r, "IdFicheiro"))
            Next
            Return planos
        End Function

        ''' <summary>All the plans.</summary>
        Public Shared Function [Get]() As List(Of PlanoAnual)
            ' "1 = 1" keeps the WHERE clause valid when no filter is wanted.
            Return Carrega("1 = 1")
        End Function

        ''' <summary>One plan, or Nothing.</summary>
        Public Shared Function [Get](id As Integer) As PlanoAnual
            ' FirstOrDefault gives Nothing when no row has this id.
            Return Carrega("p.Id = @id", Par("@id", id)).FirstOrDefault()
        End Function

        ''' <summary>The plan of a school year; a new (unsaved) plan when the year has none.</summary>
        Public Shared Function GetByAnoLetivo(anoLetivo As Integer) As PlanoAnual
            Dim p = Carrega("p.AnoLetivo = @ano", Par("@ano", anoLetivo)).FirstOrDefault()
            ' Never returns Nothing; the Id of 0 marks the plan as unsaved, so a later Save
            ' inserts it.
            If p Is Nothing Then p = New PlanoAnual With {.AnoLetivo = anoLetivo}
            Return p
        End Function

        ''' <summary>Inserts (Id = 0) or updates a plan with its objectives and texts.</summary>
        Public Shared Function Save(p As PlanoAnual) As PlanoAnual
            ' A null Nome or EquivalenciasPAA is stored as "" or as the JSON of an empty
            ' dictionary ("{}"), so Carrega can read both back.
            Dim ps As New List(Of SqlParameter) From {
                Par("@ano", p.AnoLetivo), Par("@nome", If(p.Nome, "")), Par("@propostas", p.AceitaPropostas), Par("@avaliacoes", p.AceitaAvaliacoes),
                Par("@consulta", p.DisponovelParaConsulta), Par("@calendario", p.DisponovelParaCalendario), Par("@notificacoes", p.EnviarNotificacoes),
                Par("@equivalencias", JsonConvert.SerializeObject(If(p.EquivalenciasPAA, New Dictionary(Of String, String)))),
                Par("@i1", p.inicio1p), Par("@f1", p.fim1p), Par("@i2", p.inicio2p), Par("@f2", p.fim2p), Par("@i3", p.inicio3p), Par("@f3", p.fim3p)}
            If p.Id = 0 Then
                ' Insere returns the new row's id; it is assigned before the children are written,
                ' because they are keyed by it.
                p.Id = Insere("INSERT INTO PlanoAnual (AnoLetivo, Nome, AceitaPropostas, AceitaAvaliacoes, DisponivelParaConsulta, DisponivelParaCalendario, " &
                              "EnviarNotificacoes, EquivalenciasPAA, Inicio1P, Fim1P, Inicio2P, Fim2P, Inicio3P, Fim3P) VALUES (@ano, @nome, @propostas, " &
                              "@avaliacoes, @consulta, @calendario, @notificacoes, @equivalencias, @i1, @f1, @i2, @f2, @i3, @f3)", ps.ToArray())
            Else
                ' @id is added only here, because the INSERT statement has no use for it.
                ps.Add(Par("@id", p.Id))
                Executa("UPDATE PlanoAnual SET AnoLetivo = @ano, Nome = @nome, AceitaPropostas = @propostas, AceitaAvaliacoes = @avaliacoes, " &
                        "DisponivelParaConsulta = @consulta, DisponivelParaCalendario = @calendario, EnviarNotificacoes = @notificacoes, " &
                        "EquivalenciasPAA = @equivalencias, Inicio1P = @i1, Fim1P = @f1, Inicio2P = @i2, Fim2P = @f2, Inicio3P = @i3, Fim3P = @f3 " &
                        "WHERE Id = @id", ps.ToArray())
            End If

            ' Children are replaced wholesale: the delete and reinsert follow the order of the
            ' list, and Ordem is stored as given, without renumbering.
            Executa("DELETE FROM ObjetivoPlanoAnual WHERE IdPlanoAnual = @id", Par("@id", p.Id))
            For Each o In If(p.Objetivos, New List(Of ObjetivoPlanoAnual))
                Executa("INSERT INTO ObjetivoPlanoAnual (IdPlanoAnual, Sigla, Descricao, Ordem) VALUES (@id, @sigla, @descricao, @ordem)",
                        Par("@id", p.Id), Par("@sigla", If(o.Sigla, "")), Par("@descricao", If(o.Descricao, "")), Par("@ordem", o.Ordem))
            Next

            ' Texts are reinserted in list order; Carrega reads them back ORDER BY Id, so each
            ' list keeps its order.
            Executa("DELETE FROM TextoPlano WHERE IdPlanoAnual = @id", Par("@id", p.Id))
            For Each t In If(p.TextosPAA, New List(Of TextoPlano))
                ' PAA and evaluation texts belong to no Momento and are stored with IdMomento 0.
                GravaTexto(p.Id, LayoutTexto.PAA, t.IdTipoTexto, 0, t.TituloText, t.TextoText)
            Next
            For Each t In If(p.TextosPAA2019, New List(Of TextoPlano2019))
                GravaTexto(p.Id, LayoutTexto.PAA2019, t.IdTipoTexto, t.IdMomento, t.TituloText, t.TextoText)
            Next
            For Each t In If(p.TextosAvaliacaoPAA, New List(Of TextoPlano))
                GravaTexto(p.Id, LayoutTexto.Avaliacao, t.IdTipoTexto, 0, t.TituloText, t.TextoText)
            Next
            Return p
        End Function

        Private Shared Sub GravaTexto(idPlano As Integer, layout As LayoutTexto, idTipo As Integer, idMomento As Integer, titulo As String, texto As String)
            Executa("INSERT INTO TextoPlano (IdPlanoAnual, Layout, IdTipoTexto, IdMomento, TituloText, TextoText) VALUES (@plano, @layout, @tipo, @momento, @titulo, @texto)",
                    Par("@plano", idPlano), Par("@layout", CInt(layout)), Par("@tipo", idTipo), Par("@momento", idMomento), Par("@titulo", titulo), Par("@texto", texto))
        End Sub

        ''' <summary>Deletes a plan with its activities (their answers, history, evaluations) and attachments.</summary>
        Public Shared Sub Delete(p As PlanoAnual)
            Dim plano = Par("@plano", p.Id)
            ' The activity ids are gathered first; every later step removes rows by them.
            Dim idsAtividades = (From r As DataRow In Consulta("SELECT Id FROM Atividade WHERE IdPlanoAnual = @plano", Par("@plano", p.Id)).Rows Select Int(r, "Id")).ToList()
            If idsAtividades.Count > 0 Then
                Dim ps As New List(Of SqlParameter)
                Dim inIds = ListaParametros("a", idsAtividades.Cast(Of Object), ps)
                ' For a child table, returns the ids of its rows that belong to these activities.
                ' It must run before the loop below deletes those rows, because the answers are
                ' found by these ids.
                Dim ids = Function(tabela As String) (From r As DataRow In Consulta("SELECT Id FROM " & tabela & " WHERE IdAtividade IN (" & inIds & ")", ps.ToArray()).Rows Select Int(r, "Id")).ToList()
                ' Answers are deleted by origin kind and origin id: evaluator evaluations,
                ' evaluations by participants who are not students, student answers, and the
                ' activities' own answers.
                ApagaRespostas(OrigemResposta.AvaliacaoDinamizador, ids("AvaliacaoDinamizador"))
                ApagaRespostas(OrigemResposta.AvaliacaoNaoAluno, ids("AvaliacaoParticipanteNaoAluno"))
                ApagaRespostas(OrigemResposta.RespostaAluno, ids("RespostaAluno"))
                ApagaRespostas(OrigemResposta.Atividade, idsAtividades)
                ' Files attached only to these activities (a recovered activity shares its origin's files).
                Executa("DELETE FROM Ficheiro WHERE Id IN (SELECT IdFicheiro FROM AtividadeAnexo WHERE IdAtividade IN (" & inIds & ")) " &
                        "AND Id NOT IN (SELECT IdFicheiro FROM AtividadeAnexo WHERE IdAtividade NOT IN (" & inIds & "))", ps.ToArray())
                ' Child rows go before the activity rows they point to.
                For Each tabela In {"AvaliacaoDinamizador", "AvaliacaoParticipanteNaoAluno", "RespostaAluno", "AtividadeHistorico", "AtividadeAnexo", "AtividadeImagem"}
                    Executa("DELETE FROM " & tabela & " WHERE IdAtividade IN (" & inIds & ")", ps.ToArray())
                Next
                Executa("DELETE FROM Atividade WHERE Id IN (" & inIds & ")", ps.ToArray())
            End If
            ' Each attachment goes through DeleteAnexoPlano, which removes its publication record
            ' and its file.
            For Each anexo In GetAnexosPlano(p.Id)
                DeleteAnexoPlano(anexo, p.Id)
            Next
            Executa("DELETE FROM ObjetivoPlanoAnual WHERE IdPlanoAnual = @plano", Par("@plano", p.Id))
            Executa("DELETE FROM TextoPlano WHERE IdPlanoAnual = @plano", Par("@plano", p.Id))
            ' Recovered-activity records are keyed by school year, not by plan, so they are
            ' removed by AnoLetivo.
            Executa("DELETE FROM PropostaPlurianualRecuperada WHERE AnoLetivo = @ano", Par("@ano", p.AnoLetivo))
            Executa("DELETE FROM PlanoAnual WHERE Id = @plano", plano)
        End Sub

        ''' <summary>The school years the profile may open (year -> "2023/2024"); Consulta only sees the plans open to it.</summary>
        Public Shared Function GetAnosDisponiveis(perfil As Utilizadores.Perfil) As Dictionary(Of Integer, String)
            ' The Consulta profile is recognised by its ID; a Nothing profile sees every plan.
            Dim soConsulta = perfil IsNot Nothing AndAlso perfil.ID = Utilizadores.Perfil.Consulta.ID
            ' Keys are the start years and values the year labels, e.g. 2023 gives "2023/2024".
            ' ToDictionary throws if two plans share an AnoLetivo.
            Return [Get]().Where(Function(p) Not soConsulta OrElse p.DisponovelParaConsulta).
                ToDictionary(Function(p) p.AnoLetivo, Function(p) p.AnoLetivo & "/" & (p.AnoLetivo + 1))
        End Function

#End Region

#Region "Objectives"

        ''' <summary>Adds to the year's plan the objectives of the previous year's plan it does not have yet.</summary>
        Public Shared Sub RecoverObjetivosPAAnterior(anoLetivo As Integer)
            ' When the previous year has no plan, GetByAnoLetivo returns an empty one and nothing
            ' is added. Save below still runs, so an unsaved current plan is then inserted.
            Dim anterior = GetByAnoLetivo(anoLetivo - 1)
            Dim plano = GetByAnoLetivo(anoLetivo)
            For Each o In anterior.Objetivos.OrderBy(Function(x) x.Ordem)
                ' Objectives are matched by Sigla only, so an objective already present keeps its
                ' own Descricao.
                If Not plano.Objetivos.Any(Function(x) x.Sigla = o.Sigla) Then
                    ' New objectives are numbered after the existing ones: with 3 objectives
                    ' already, the first one added gets Ordem 4.
                    plano.Objetivos.Add(New ObjetivoPlanoAnual With {.Sigla = o.Sigla, .Descricao = o.Descricao, .Ordem = plano.Objetivos.Count + 1})
                End If
            Next
            Save(plano)
        End Sub

        ''' <summary>Rewrites the objective answers (old sigla -> new sigla) of the plan's activities and of their evaluations.</summary>
        Public Shared Sub UpdateObjectivosNasRespostas(idPlano As Integer, objetivosEditados As Dictionary(Of String, String))
            ' Prefix marking the answers renamed in the first step. With edits A->B and B->A, step
            ' one turns A into "#novo#B" and B into "#novo#A", and step two strips the prefix.
            ' Without it, the second edit would also rename the answers just set to B, leaving all
            ' of them as A.
            Const Marca As String = "#novo#"
            ' Limits the updates to answers to the two objective questions with Ordem >= 0, given
            ' either by this plan's activities or by their evaluator evaluations.
            Dim condicao = "IdPergunta IN (@p1, @p2) AND Ordem >= 0 AND ((Origem = @oAtividade AND IdOrigem IN (SELECT Id FROM Atividade WHERE IdPlanoAnual = @plano)) OR " &
                           "(Origem = @oDinamizador AND IdOrigem IN (SELECT d.Id FROM AvaliacaoDinamizador d JOIN Atividade a ON a.Id = d.IdAtividade WHERE a.IdPlanoAnual = @plano)))"
            ' Builds a fresh list on each call, because each statement adds its own parameters to
            ' it.
            Dim comuns = Function() New List(Of SqlParameter) From {
                Par("@p1", Questionarios.Proposta.ObjetivosProjEdu), Par("@p2", Questionarios.AutoAvaliacao.ObjetivosDoProjetoEducativo),
                Par("@oAtividade", CInt(OrigemResposta.Atividade)), Par("@oDinamizador", CInt(OrigemResposta.AvaliacaoDinamizador)), Par("@plano", idPlano)}
            ' In two steps, so that a sigla given to another objective is not renamed twice.
            For Each kv In objetivosEditados
                Dim ps = comuns()
                ps.Add(Par("@antiga", kv.Key))
                ps.Add(Par("@nova", Marca & kv.Value))
                Executa("UPDATE Resposta SET IdOpcao = @nova WHERE IdOpcao = @antiga AND " & condicao, ps.ToArray())
            Next
            Dim psFim = comuns()
            psFim.Add(Par("@marca", Marca & "%"))
            ' SUBSTRING counts from 1, so starting at Marca.Length + 1 (7) drops the six-character
            ' marker. LIKE '#novo#%' picks out only the values marked in the first step.
            Executa("UPDATE Resposta SET IdOpcao = SUBSTRING(IdOpcao, " & (Marca.Length + 1) & ") WHERE IdOpcao LIKE @marca AND " & condicao, psFim.ToArray())
        End Sub

#End Region

#Region "Attachments"

        ''' <summary>
        ''' rPublicacao.Id is the AnexoPlano row id and IdAnexo is the file id (f.Id), matching how
        ''' SaveAnexoPlano fills them.
        ''' </summary>
        Public Shared Function GetAnexosPlano(idPlano As Integer) As List(Of AnexoPlano)
            Dim lista As New List(Of AnexoPlano)
            For Each r As DataRow In Consulta("SELECT a.Id AS IdAnexo, a.Publicar, a.DataPublicacao, f.* FROM AnexoPlano a JOIN Ficheiro f ON f.Id = a.IdFicheiro " &
                                              "WHERE a.IdPlanoAnual = @plano ORDER BY a.Id", Par("@plano", idPlano)).Rows
                lista.Add(New AnexoPlano With {
                    .rFicheiro = Ficheiros.FicheiroService.Le(r),
                    .rPublicacao = New PublicacaoAnexo With {.Id = Int(r, "IdAnexo"), .IdAnexo = Int(r, "Id"), .Publicar = Bool(r, "Publicar"), .DataPublicacao = DataN(r, "DataPublicacao")}})
            Next
            Return lista
        End Function

        ''' <summary>Stores the file and its publication record for the plan; publishing dates the record.</summary>
        Public Shared Function SaveAnexoPlano(anexo As AnexoPlano, idPlano As Integer) As AnexoPlano
            ' The file is saved first, so its ID exists before the publication record refers to
            ' it.
            anexo.rFicheiro = Ficheiros.FicheiroService.Save(anexo.rFicheiro)
            If anexo.rPublicacao Is Nothing Then anexo.rPublicacao = New PublicacaoAnexo
            Dim pub = anexo.rPublicacao
            pub.IdAnexo = anexo.rFicheiro.ID
            ' Publishing keeps an existing date and sets Now only when there is none; unpublishing
            ' clears the date.
            If pub.Publicar AndAlso Not pub.DataPublicacao.HasValue Then pub.DataPublicacao = Now
            If Not pub.Publicar Then pub.DataPublicacao = Nothing
            ' An Id of 0 means a new record; Insere returns its id.
            If pub.Id = 0 Then
                pub.Id = Insere("INSERT INTO AnexoPlano (IdPlanoAnual, IdFicheiro, Publicar, DataPublicacao) VALUES (@plano, @ficheiro, @publicar, @data)",
                                Par("@plano", idPlano), Par("@ficheiro", pub.IdAnexo), Par("@publicar", pub.Publicar), Par("@data", pub.DataPublicacao))
            Else
                ' The update also rewrites IdPlanoAnual, so saving with another plan id moves the
                ' record to that plan.
                Executa("UPDATE AnexoPlano SET IdPlanoAnual = @plano, IdFicheiro = @ficheiro, Publicar = @publicar, DataPublicacao = @data WHERE Id = @id",
                        Par("@plano", idPlano), Par("@ficheiro", pub.IdAnexo), Par("@publicar", pub.Publicar), Par("@data", pub.DataPublicacao), Par("@id", pub.Id))
            End If
            Return anexo
        End Function

        Public Shared Sub DeleteAnexoPlano(anexo As AnexoPlano, idPlano As Integer)
            ' The record is deleted only when both its id and the plan id match; the file is then
            ' deleted by its ID.
            Executa("DELETE FROM AnexoPlano WHERE Id = @id AND IdPlanoAnual = @plano", Par("@id", anexo.rPublicacao.Id), Par("@plano", idPlano))
            Ficheiros.FicheiroService.Delete(anexo.rFicheiro.ID)
        End Sub

#End Region

#Region "Plurianual activities"

        Public Shared Function GetAtividadesRecuperadas(anoLetivo As Integer) As List(Of PropostaPlurianualRecuperada)
            ' All recovered-activity pairs of the year, mapping each origin activity to the new
            ' one created from it.
            Return (From r As DataRow In Consulta("SELECT * FROM PropostaPlurianualRecuperada WHERE AnoLetivo = @ano", Par("@ano", anoLetivo)).Rows
                    Select New PropostaPlurianualRecuperada With {.IdAtividadeOrigem = Int(r, "IdAtividadeOrigem"), .IdAtividadeNew = Int(r, "IdAtividadeNew")}).ToList()
        End Function

        Public Shared Sub AddPlurianual(anoLetivo As Integer, pr As PropostaPlurianualRecuperada)
            ' Inserts one pair under the year; the method itself does not check for an existing
            ' pair.
            Executa("INSERT INTO PropostaPlurianualRecuperada (AnoLetivo, IdAtividadeOrigem, IdAtividadeNew) VALUES (@ano, @origem, @nova)",
                    Par("@ano", anoLetivo), Par("@origem", pr.IdAtividadeOrigem), Par("@nova", pr.IdAtividadeNew))
        End Sub

#End Region

    End Class

End Namespace
