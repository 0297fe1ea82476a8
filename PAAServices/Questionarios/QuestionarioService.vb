' Loads and stores the questionnaires of each school year in the Questionario, Pergunta and
' OpcaoResposta tables, and the cancellation reasons in MotivoCancelamento, through the Consulta,
' Executa, Insere and Par helpers of Atividades. Get merges a year's stored questionnaires with
' the built-in ones, so callers see every built-in code. Carrega rebuilds the object graph with
' one query per table, attaching questions to questionnaires and options to questions by code.
' Update rewrites a questionnaire's questions and options wholesale, and
' RecoverLastYearQuestionary passes the previous year's Get result through it.
Imports PAAServices.Atividades

Namespace Questionarios

    ''' <summary>
    ''' The questionnaires of each school year (Questionario, Pergunta and OpcaoResposta tables); a year
    ''' without a stored questionnaire gets the built-in one. Also the cancellation reasons.
    ''' </summary>
    Public Class QuestionarioService

        ''' <summary>The four questionnaires of a school year.</summary>
        Public Shared Function [Get](anoLetivo As Integer) As List(Of Questionario)
            ' A stored questionnaire wins over the built-in one with the same code; for example, a
            ' year that stores only PROPOSTA gets that one plus the three built-in evaluations.
            Dim guardados = Carrega(anoLetivo)
            Dim result As New List(Of Questionario)
            For Each padrao In QuestionariosPadrao.Todos()
                result.Add(If(guardados.FirstOrDefault(Function(q) q.ID = padrao.ID), padrao))
            Next
            ' Stored questionnaires whose code matches no built-in one are kept as well.
            result.AddRange(guardados.Where(Function(q) Not result.Any(Function(r) r.ID = q.ID)))
            ' The final order comes from Ordem, so a stored Ordem can move a questionnaire;
            ' OrderBy is stable, so ties keep the order in which they were added.
            Return result.OrderBy(Function(q) q.Ordem).ToList()
        End Function

        ''' <summary>The built-in questionnaires.</summary>
        Public Shared Function QuestionarioDefault() As List(Of Questionario)
            Return QuestionariosPadrao.Todos()
        End Function

        Private Shared Function Carrega(anoLetivo As Integer) As List(Of Questionario)
            Dim ano = Par("@ano", anoLetivo)
            Dim questionarios As New List(Of Questionario)
            ' Questionnaires are read first, because questions and options are attached only to
            ' questionnaires found here.
            For Each r As DataRow In Consulta("SELECT * FROM Questionario WHERE AnoLetivo = @ano ORDER BY Ordem", ano).Rows
                questionarios.Add(New Questionario With {.ID = Str(r, "Codigo"), .Nome = Str(r, "Nome"), .Ordem = Int(r, "Ordem")})
            Next
            ' A year with no questionnaire row skips the other two queries, so Get gives it only
            ' built-in questionnaires even if Pergunta rows exist for that year.
            If questionarios.Count = 0 Then Return questionarios

            Dim perguntas As New Dictionary(Of String, Pergunta)
            For Each r As DataRow In Consulta("SELECT * FROM Pergunta WHERE AnoLetivo = @ano ORDER BY IdQuestionario, Ordem", Par("@ano", anoLetivo)).Rows
                ' Question rows whose IdQuestionario matches no loaded questionnaire are dropped.
                Dim q = questionarios.FirstOrDefault(Function(x) x.ID = Str(r, "IdQuestionario"))
                If q Is Nothing Then Continue For
                ' Only the enum's number is stored, so names sharing a value (Combo and ComboBox,
                ' both 1) cannot be told apart after loading.
                Dim p = New Pergunta With {
                    .ID = Str(r, "Id"), .Texto = Str(r, "Texto"), .ToolTip = Str(r, "ToolTip"),
                    .TipoDeResposta = CType(Int(r, "TipoDeResposta"), TipoDeResposta), .Ordem = Int(r, "Ordem"),
                    .Ativo = Bool(r, "Ativo"), .RespostaObrigatoria = Bool(r, "RespostaObrigatoria"),
                    .PodeSerApagado = Bool(r, "PodeSerApagado"), .PodeSerDesativada = Bool(r, "PodeSerDesativada"),
                    .PodeSerEditadaPosAprovacao = Bool(r, "PodeSerEditadaPosAprovacao"),
                    .IDAssociacao = Str(r, "IDAssociacao"), .IDLigacaoPergunta = Str(r, "IDLigacaoPergunta"),
                    .LigacaoRepostaPergunta = Str(r, "LigacaoRepostaPergunta")}
                q.Perguntas.Add(p)
                ' The key joins questionnaire code and question id (for example "PROPOSTA|" plus
                ' the id), so equal question ids under different questionnaires stay apart.
                perguntas(q.ID & "|" & p.ID) = p
            Next
            ' Ordering by Ordem gives the options back in list order, because Update writes each
            ' option's list index as its Ordem.
            For Each r As DataRow In Consulta("SELECT * FROM OpcaoResposta WHERE AnoLetivo = @ano ORDER BY IdQuestionario, IdPergunta, Ordem", Par("@ano", anoLetivo)).Rows
                Dim p As Pergunta = Nothing
                ' An option is kept only if its questionnaire-and-question key was loaded just
                ' above.
                If perguntas.TryGetValue(Str(r, "IdQuestionario") & "|" & Str(r, "IdPergunta"), p) Then
                    p.OpcoesDeResposta.Add(New OpcaoResposta With {.ID = Str(r, "Id"), .Valor = Str(r, "Valor"), .Ativo = Bool(r, "Ativo"), .PodeAlterar = Bool(r, "PodeAlterar")})
                End If
            Next
            Return questionarios
        End Function

        ''' <summary>Stores the whole questionnaire (questions, order, flags, options) for the year.</summary>
        Public Shared Sub Update(q As Questionario, anoLetivo As Integer)
            ' ON DUPLICATE KEY UPDATE is MySQL syntax: when the insert collides with a unique key,
            ' Nome and Ordem are updated instead of a row being added.
            Executa("INSERT INTO Questionario (AnoLetivo, Codigo, Nome, Ordem) VALUES (@ano, @q, @nome, @ordem) " &
                    "ON DUPLICATE KEY UPDATE Nome = @nome, Ordem = @ordem",
                    Par("@ano", anoLetivo), Par("@q", q.ID), Par("@nome", If(q.Nome, "")), Par("@ordem", q.Ordem))
            ' Options and then questions of this questionnaire are deleted and everything is
            ' reinserted from q, so a question or option removed from q disappears from the year.
            Executa("DELETE FROM OpcaoResposta WHERE AnoLetivo = @ano AND IdQuestionario = @q", Par("@ano", anoLetivo), Par("@q", q.ID))
            Executa("DELETE FROM Pergunta WHERE AnoLetivo = @ano AND IdQuestionario = @q", Par("@ano", anoLetivo), Par("@q", q.ID))

            For Each p In q.Perguntas
                Executa("INSERT INTO Pergunta (AnoLetivo, IdQuestionario, Id, Texto, ToolTip, TipoDeResposta, Ordem, Ativo, RespostaObrigatoria, " &
                        "PodeSerApagado, PodeSerDesativada, PodeSerEditadaPosAprovacao, IDAssociacao, IDLigacaoPergunta, LigacaoRepostaPergunta) " &
                        "VALUES (@ano, @q, @id, @texto, @tooltip, @tipo, @ordem, @ativo, @obrig, @apagar, @desativar, @editavel, @assoc, @ligacao, @resposta)",
                        Par("@ano", anoLetivo), Par("@q", q.ID), Par("@id", p.ID), Par("@texto", If(p.Texto, "")), Par("@tooltip", If(p.ToolTip, "")),
                        Par("@tipo", CInt(p.TipoDeResposta)), Par("@ordem", p.Ordem), Par("@ativo", p.Ativo), Par("@obrig", p.RespostaObrigatoria),
                        Par("@apagar", p.PodeSerApagado), Par("@desativar", p.PodeSerDesativada), Par("@editavel", p.PodeSerEditadaPosAprovacao),
                        Par("@assoc", If(p.IDAssociacao, "")), Par("@ligacao", If(p.IDLigacaoPergunta, "")), Par("@resposta", If(p.LigacaoRepostaPergunta, "")))
                ' A question with a Nothing or empty option list gets no option insert.
                If p.OpcoesDeResposta Is Nothing OrElse p.OpcoesDeResposta.Count = 0 Then Continue For
                Dim ps As New List(Of SqlParameter) From {Par("@ano", anoLetivo), Par("@q", q.ID), Par("@p", p.ID)}
                Dim valores As New List(Of String)
                ' Each question's options go in one multi-row INSERT with indexed parameter names,
                ' and Ordem is the list index. For example, two options give "(@ano, @q, @p, 0,
                ' @id0, @v0, @a0, @alt0),(…, 1, @id1, …)" with 3 shared plus 8 indexed parameters.
                For i = 0 To p.OpcoesDeResposta.Count - 1
                    Dim o = p.OpcoesDeResposta(i)
                    valores.Add(String.Format("(@ano, @q, @p, {0}, @id{0}, @v{0}, @a{0}, @alt{0})", i))
                    ps.Add(Par("@id" & i, If(o.ID, "")))
                    ps.Add(Par("@v" & i, If(o.Valor, "")))
                    ps.Add(Par("@a" & i, o.Ativo))
                    ps.Add(Par("@alt" & i, o.PodeAlterar))
                Next
                Executa("INSERT INTO OpcaoResposta (AnoLetivo, IdQuestionario, IdPergunta, Ordem, Id, Valor, Ativo, PodeAlterar) VALUES " &
                        String.Join(",", valores), ps.ToArray())
            Next
        End Sub

        ''' <summary>Replaces the year's questionnaires with those of the year before.</summary>
        Public Shared Sub RecoverLastYearQuestionary(anoLetivo As Integer)
            ' For any code the previous year did not store, Get returns the built-in
            ' questionnaire, which is then written as stored rows for this year. This year's
            ' questionnaires with other codes are left untouched.
            For Each q In [Get](anoLetivo - 1)
                Update(q, anoLetivo)
            Next
        End Sub

#Region "Cancellation reasons"

        Public Shared Function GetMotivos(incluirInativos As Boolean) As List(Of MotivoCancelamento)
            Dim lista As New List(Of MotivoCancelamento)
            For Each r As DataRow In Consulta("SELECT * FROM MotivoCancelamento WHERE Ativo = 1 OR @todos = 1 ORDER BY Texto", Par("@todos", incluirInativos)).Rows
                lista.Add(New MotivoCancelamento With {.Id = Int(r, "Id"), .Texto = Str(r, "Texto"), .Ativo = Bool(r, "Ativo"), .Oficial = Bool(r, "Oficial")})
            Next
            Return lista
        End Function

        ''' <summary>Inserts (Id = 0) or updates a reason; returns it with its Id.</summary>
        Public Shared Function Save(m As MotivoCancelamento) As MotivoCancelamento
            ' An Id of 0 marks a new reason, and the value Insere returns is assigned to its Id.
            If m.Id = 0 Then
                m.Id = Insere("INSERT INTO MotivoCancelamento (Texto, Ativo, Oficial) VALUES (@texto, @ativo, @oficial)",
                              Par("@texto", If(m.Texto, "")), Par("@ativo", m.Ativo), Par("@oficial", m.Oficial))
            Else
                Executa("UPDATE MotivoCancelamento SET Texto = @texto, Ativo = @ativo, Oficial = @oficial WHERE Id = @id",
                        Par("@texto", If(m.Texto, "")), Par("@ativo", m.Ativo), Par("@oficial", m.Oficial), Par("@id", m.Id))
            End If
            ' The same object is returned, changed in place.
            Return m
        End Function

        ''' <summary>
        ''' Saves each reason in turn through the single-reason Save, which inserts or updates it
        ''' according to its Id.
        ''' </summary>
        Public Shared Sub Save(l As IEnumerable(Of MotivoCancelamento))
            For Each m In l
                Save(m)
            Next
        End Sub

        Public Shared Sub DeleteMotivoById(id As Integer)
            ' Only the reason row itself is deleted here.
            Executa("DELETE FROM MotivoCancelamento WHERE Id = @id", Par("@id", id))
        End Sub

#End Region

    End Class

End Namespace
