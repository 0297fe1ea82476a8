' Stores each user's charts in the Grafico table and turns a chart, together with a list of
' activities or evaluation answers, into the category rows the chart is drawn from. Get and Save
' map a Grafico to a row column by column, so a column added to one must be added to the other.
' Every data method turns its list into one dictionary of answers per item, keyed by analysis
' column. It hands that to Contagem with the chart's Opcao1, its optional Opcao2 and a percentage
' flag taken from Tipologia. Only the activity overloads pass the plan's objectives.
Namespace Graficos

    ''' <summary>The users' charts (table Grafico) and the data they are drawn from.</summary>
    Public Class GraficosService

        ''' <summary>The charts the user keeps for an origin, in the order they were made.</summary>
        Public Shared Function [Get](idUtilizador As Integer, origem As OrigemGrafico) As List(Of Grafico)
            ' Ordering by Id returns the charts in the order their rows were inserted, the order
            ' Save's LAST_INSERT_ID keys are handed out.
            Dim dt = SQL.Q(BdItem.Basico, "SELECT * FROM Grafico WHERE IdUtilizador = @idUtilizador AND Origem = @origem ORDER BY Id",
                           New SqlParameter("@idUtilizador", idUtilizador), New SqlParameter("@origem", CInt(origem)))
            ' CInt and CStr throw on a DBNull, so every column read here must be non-null; Save
            ' writes "" in place of Nothing for the text columns so its rows always read back.
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) New Grafico With {
                .Id = CInt(r("Id")),
                .IdUtilizador = CInt(r("IdUtilizador")),
                .Origem = CType(CInt(r("Origem")), OrigemGrafico),
                .Titulo = CStr(r("Titulo")),
                .Tipologia = CType(CInt(r("Tipologia")), TipoGrafico),
                .Tamanho = CType(CInt(r("Tamanho")), TamanhoGrafico),
                .Opcao1 = CStr(r("Opcao1")),
                .Opcao2 = CStr(r("Opcao2"))}).ToList
        End Function

        ''' <summary>Inserts (Id = 0) or updates the chart; returns it with its Id.</summary>
        Public Shared Function Save(g As Grafico) As Grafico
            ' One parameter array serves both statements (the insert ignores @id), and If(x, "")
            ' keeps Nothing strings out of the text columns.
            Dim p = {New SqlParameter("@id", g.Id), New SqlParameter("@idUtilizador", g.IdUtilizador), New SqlParameter("@origem", CInt(g.Origem)),
                     New SqlParameter("@titulo", If(g.Titulo, "")), New SqlParameter("@tipologia", CInt(g.Tipologia)), New SqlParameter("@tamanho", CInt(g.Tamanho)),
                     New SqlParameter("@opcao1", If(g.Opcao1, "")), New SqlParameter("@opcao2", If(g.Opcao2, ""))}
            ' Id 0 means the chart is not stored yet: a New Grafico(5) is inserted and comes back
            ' with its new key, while a chart read by Get updates its own row.
            If g.Id = 0 Then
                ' SQL.S returns the scalar of the batch, the key of the row just inserted, and it
                ' is written onto g itself, so a second Save of the same object updates instead of
                ' inserting again.
                g.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO Grafico (IdUtilizador, Origem, Titulo, Tipologia, Tamanho, Opcao1, Opcao2) VALUES (@idUtilizador, @origem, @titulo, @tipologia, @tamanho, @opcao1, @opcao2); SELECT LAST_INSERT_ID()", p))
            Else
                ' Every column is overwritten, IdUtilizador and Origem included, so g must carry
                ' all its values and not just the edited ones.
                SQL.X(BdItem.Basico, "UPDATE Grafico SET IdUtilizador = @idUtilizador, Origem = @origem, Titulo = @titulo, Tipologia = @tipologia, Tamanho = @tamanho, Opcao1 = @opcao1, Opcao2 = @opcao2 WHERE Id = @id", p)
            End If
            ' The same instance is returned, now holding its Id.
            Return g
        End Function

        ''' <summary>
        ''' Only g.Id is used; an Id with no row deletes nothing.
        ''' </summary>
        Public Shared Sub Delete(g As Grafico)
            SQL.X(BdItem.Basico, "DELETE FROM Grafico WHERE Id = @id", New SqlParameter("@id", g.Id))
        End Sub

        ''' <summary>Activities per answer of g.Opcao1 (objectives named by their description).</summary>
        Public Shared Function GetSingleColumnData(g As Grafico, l As List(Of Atividades.Atividade), objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As List(Of InfoGrafico)
            ' Activities go through Respostas to become answer dictionaries, and objetivos lets
            ' Contagem name objective answers by their description.
            Return Contagem.SingleColumn(Respostas(l), g.Opcao1, EmPercentagem(g), objetivos)
        End Function

        ''' <summary>Activities per answer of g.Opcao1 and of g.Opcao2.</summary>
        Public Shared Function GetMultiColumnData(g As Grafico, l As List(Of Atividades.Atividade), objetivos As List(Of PlanosAnuais.ObjetivoPlanoAnual)) As List(Of InfoGrafico)
            Return Contagem.MultiColumn(Respostas(l), g.Opcao1, g.Opcao2, EmPercentagem(g), objetivos)
        End Function

        ''' <summary>Students' answers per answer of g.Opcao1.</summary>
        Public Shared Function GetSingleColumnData(g As Grafico, l As List(Of Atividades.StudentResponse)) As List(Of InfoGrafico)
            ' Student responses already carry their answers by column, so they are only projected,
            ' and no objectives list is passed.
            Return Contagem.SingleColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetMultiColumnData(g As Grafico, l As List(Of Atividades.StudentResponse)) As List(Of InfoGrafico)
            Return Contagem.MultiColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, g.Opcao2, EmPercentagem(g), Nothing)
        End Function

        ''' <summary>Other participants' answers per answer of g.Opcao1.</summary>
        Public Shared Function GetSingleColumnData(g As Grafico, l As List(Of Atividades.AvaliacaoParticipanteNaoAluno)) As List(Of InfoGrafico)
            Return Contagem.SingleColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetMultiColumnData(g As Grafico, l As List(Of Atividades.AvaliacaoParticipanteNaoAluno)) As List(Of InfoGrafico)
            Return Contagem.MultiColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, g.Opcao2, EmPercentagem(g), Nothing)
        End Function

        ''' <summary>
        ''' Percentagem is value 0, shared with BarrasPercentagem and Percentagens, so a chart saved
        ''' under any of these names gives percentages and every other kind gives counts.
        ''' </summary>
        Private Shared Function EmPercentagem(g As Grafico) As Boolean
            Return g.Tipologia = TipoGrafico.Percentagem
        End Function

        ''' <summary>The answers of each activity by analysis column (proposal answers and the computed columns).</summary>
        Friend Shared Function Respostas(l As List(Of Atividades.Atividade)) As List(Of Dictionary(Of String, List(Of Questionarios.PerguntaComRespostas.Resposta)))
            ' GetAnalysisData(False) runs once per activity in list order, so dictionary i belongs
            ' to l(i); the method is Friend so the publication charts reuse the same conversion.
            Return l.Select(Function(a) a.GetAnalysisData(False)).ToList
        End Function

    End Class

End Namespace
