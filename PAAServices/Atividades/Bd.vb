' Wraps parameterised SQL on BdItem.Basico in small helpers and reads DataRow columns with
' null-safe defaults. Answers of every kind of owner share the Resposta table, keyed by
' OrigemResposta and owner id, with one row per answer and its position in Ordem. GravaRespostas
' deletes and rewrites one owner's rows, while LeRespostas reads many owners back in one query. A
' marker row with Ordem -1 lets a question answered with nothing come back as an empty list
' instead of being absent. ListaParametros builds the parameter list used by every IN clause.
Imports PAAServices.Questionarios

Namespace Atividades

    ''' <summary>
    ''' Data access shared by the activities, questionnaires, plans and files: parameterised SQL on the
    ''' database of BdItem.Basico, and the one table that holds every set of answers (Resposta).
    ''' </summary>
    Friend Module BdAtividades

        ''' <summary>Owners of a set of answers in the Resposta table.</summary>
        Friend Enum OrigemResposta
            ''' <summary>
            ''' Stored as integers in Resposta.Origem; renumbering a member would detach the answers
            ''' already saved under it.
            ''' </summary>
            Atividade = 1
            AvaliacaoDinamizador = 2
            AvaliacaoNaoAluno = 3
            RespostaAluno = 4
        End Enum

        Friend Function Par(nome As String, valor As Object) As SqlParameter
            ' Nothing becomes DBNull.Value, so null strings and references are written as SQL
            ' NULL.
            Return New SqlParameter(nome, If(valor, DBNull.Value))
        End Function

        Friend Function Consulta(texto As String, ParamArray ps() As SqlParameter) As DataTable
            Return SQL.Q(BdItem.Basico, texto, ps)
        End Function

        Friend Function Executa(texto As String, ParamArray ps() As SqlParameter) As Integer
            Return SQL.X(BdItem.Basico, texto, ps)
        End Function

        Friend Function Escalar(texto As String, ParamArray ps() As SqlParameter) As Object
            Return SQL.S(BdItem.Basico, texto, ps)
        End Function

        ''' <summary>Runs an INSERT and returns the id it created (same connection).</summary>
        Friend Function Insere(texto As String, ParamArray ps() As SqlParameter) As Integer
            ' LAST_INSERT_ID runs in the same command as the insert, so it returns the id this
            ' insert generated.
            Return CInt(SQL.S(BdItem.Basico, texto & "; SELECT LAST_INSERT_ID();", ps))
        End Function

        ''' <summary>"@prefix0,@prefix1,..." for the values, adding their parameters to ps.</summary>
        Friend Function ListaParametros(prefixo As String, valores As IEnumerable(Of Object), ps As List(Of SqlParameter)) As String
            ' Each value gets its own numbered parameter: with prefix "id" and values 3 and 8 it
            ' returns "@id0,@id1" and adds those two parameters to ps.
            Dim nomes As New List(Of String)
            Dim i = 0
            For Each v In valores
                Dim nome = "@" & prefixo & i
                nomes.Add(nome)
                ps.Add(Par(nome, v))
                i += 1
            Next
            ' An empty IN list is invalid SQL, so "NULL" is returned instead; IN (NULL) matches no
            ' row.
            If nomes.Count = 0 Then Return "NULL"
            Return String.Join(",", nomes)
        End Function

        Friend Function Int(r As DataRow, col As String) As Integer
            ' Null columns read as 0 here; Str reads them as "", Bool as False, and DataN and
            ' Bytes as Nothing.
            Return If(r.IsNull(col), 0, Convert.ToInt32(r(col)))
        End Function

        Friend Function Str(r As DataRow, col As String) As String
            Return If(r.IsNull(col), "", Convert.ToString(r(col)))
        End Function

        Friend Function Bool(r As DataRow, col As String) As Boolean
            Return Not r.IsNull(col) AndAlso Convert.ToInt32(r(col)) <> 0
        End Function

        Friend Function DataN(r As DataRow, col As String) As Date?
            If r.IsNull(col) Then Return Nothing
            Return Convert.ToDateTime(r(col))
        End Function

        Friend Function Bytes(r As DataRow, col As String) As Byte()
            If r.IsNull(col) Then Return Nothing
            ' The column must hold binary data; any other type throws here.
            Return CType(r(col), Byte())
        End Function

        ''' <summary>The answers of several owners of one kind: owner id -> (question id -> answers in order).</summary>
        Friend Function LeRespostas(origem As OrigemResposta, ids As IEnumerable(Of Integer)) As Dictionary(Of Integer, Dictionary(Of String, List(Of PerguntaComRespostas.Resposta)))
            Dim result As New Dictionary(Of Integer, Dictionary(Of String, List(Of PerguntaComRespostas.Resposta)))
            ' Duplicates are removed before the IN list is built; an empty list returns an empty
            ' dictionary without a query.
            Dim lista = ids.Distinct().ToList()
            If lista.Count = 0 Then Return result
            Dim ps As New List(Of SqlParameter) From {Par("@origem", CInt(origem))}
            ' Ordering by Ordem puts each question's answers back in the order GravaRespostas
            ' wrote them.
            Dim dt = Consulta("SELECT IdOrigem, IdPergunta, Ordem, IdOpcao, ValorText FROM Resposta WHERE Origem = @origem AND IdOrigem IN (" &
                              ListaParametros("id", lista.Cast(Of Object), ps) & ") ORDER BY IdOrigem, IdPergunta, Ordem", ps.ToArray())
            For Each r As DataRow In dt.Rows
                Dim dono = Int(r, "IdOrigem")
                Dim d As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta)) = Nothing
                ' Owners with no rows never get an entry, so callers must test ContainsKey.
                If Not result.TryGetValue(dono, d) Then
                    d = New Dictionary(Of String, List(Of PerguntaComRespostas.Resposta))
                    result(dono) = d
                End If
                Dim idPergunta = Str(r, "IdPergunta")
                ' The question key is created before the Ordem test so that a marker row still
                ' yields an empty list.
                If Not d.ContainsKey(idPergunta) Then d(idPergunta) = New List(Of PerguntaComRespostas.Resposta)
                ' Marker rows add nothing. Rows (5,"q1",0), (5,"q1",1) and (5,"q2",-1) give owner
                ' 5 the map q1 -> two answers and q2 -> empty list.
                If Int(r, "Ordem") < 0 Then Continue For
                d(idPergunta).Add(New PerguntaComRespostas.Resposta With {
                    .ID = If(r.IsNull("IdOpcao"), Nothing, CStr(r("IdOpcao"))),
                    .ValorText = If(r.IsNull("ValorText"), Nothing, CStr(r("ValorText")))})
            Next
            Return result
        End Function

        ''' <summary>
        ''' Replaces the stored answers of one owner. A question with no answers keeps a marker row
        ''' (Ordem -1), so that it is read back as answered with an empty list.
        ''' </summary>
        Friend Sub GravaRespostas(origem As OrigemResposta, idDono As Integer, respostas As Dictionary(Of String, List(Of PerguntaComRespostas.Resposta)))
            ' Every stored answer of the owner is removed first; a null or empty dictionary
            ' therefore leaves the owner with no answers.
            Executa("DELETE FROM Resposta WHERE Origem = @origem AND IdOrigem = @id", Par("@origem", CInt(origem)), Par("@id", idDono))
            If respostas Is Nothing OrElse respostas.Count = 0 Then Return
            Dim valores As New List(Of String)
            Dim ps As New List(Of SqlParameter) From {Par("@origem", CInt(origem)), Par("@id", idDono)}
            ' n numbers the rows across all questions, so every parameter name is unique; @origem
            ' and @id are shared by all rows.
            Dim n = 0
            For Each kv In respostas
                ' A null list is saved the same way as an empty one, as a marker row.
                Dim linhas = If(kv.Value, New List(Of PerguntaComRespostas.Resposta))
                If linhas.Count = 0 Then
                    ' With {"q1": [x, y], "q2": []}, q1 becomes rows 0 and 1 with Ordem 0 and 1,
                    ' then q2 becomes row 2 with Ordem -1.
                    valores.Add(String.Format("(@origem, @id, @p{0}, -1, NULL, NULL)", n))
                    ps.Add(Par("@p" & n, kv.Key))
                    n += 1
                    Continue For
                End If
                Dim ordem = 0
                For Each resp In linhas
                    valores.Add(String.Format("(@origem, @id, @p{0}, @o{0}, @i{0}, @v{0})", n))
                    ps.Add(Par("@p" & n, kv.Key))
                    ps.Add(Par("@o" & n, ordem))
                    ' A null answer keeps its position, with NULL option and text.
                    ps.Add(Par("@i" & n, If(resp Is Nothing, Nothing, resp.ID)))
                    ps.Add(Par("@v" & n, If(resp Is Nothing, Nothing, resp.ValorText)))
                    ordem += 1
                    n += 1
                Next
            Next
            ' All of the owner's rows go in a single INSERT.
            Executa("INSERT INTO Resposta (Origem, IdOrigem, IdPergunta, Ordem, IdOpcao, ValorText) VALUES " & String.Join(",", valores), ps.ToArray())
        End Sub

        Friend Sub ApagaRespostas(origem As OrigemResposta, ids As IEnumerable(Of Integer))
            ' Duplicates are removed, and no ids means no statement is run.
            Dim lista = ids.Distinct().ToList()
            If lista.Count = 0 Then Return
            Dim ps As New List(Of SqlParameter) From {Par("@origem", CInt(origem))}
            Executa("DELETE FROM Resposta WHERE Origem = @origem AND IdOrigem IN (" & ListaParametros("id", lista.Cast(Of Object), ps) & ")", ps.ToArray())
        End Sub

    End Module

End Namespace
