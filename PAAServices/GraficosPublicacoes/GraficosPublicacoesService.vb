' Keeps the publication charts in the GraficoPublicacoes table and computes their data by the same
' path as the users' charts. Activities are converted with GraficosService.Respostas, evaluation
' answers are projected from each item, and Contagem does the counting. Get and Save map the same
' columns. Save chooses between insert and update by Id 0 and writes the new key back onto the
' object. Every data overload passes Nothing for the objectives.
Imports PAAServices.Graficos

Namespace GraficosPublicacoes

    ''' <summary>The publication charts (table GraficoPublicacoes) and their data.</summary>
    Public Class GraficosPublicacoesService

        ''' <summary>
        ''' There is no user filter: every stored chart is returned, ordered by Id.
        ''' </summary>
        Public Shared Function [Get]() As List(Of GraficoPublicacoes)
            Dim dt = SQL.Q(BdItem.Basico, "SELECT * FROM GraficoPublicacoes ORDER BY Id")
            ' CInt and CStr throw on a DBNull, so these columns must not be NULL; Save writes ""
            ' for Nothing strings.
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) New GraficoPublicacoes With {
                .Id = CInt(r("Id")),
                .QuestionarioId = CStr(r("QuestionarioId")),
                .Titulo = CStr(r("Titulo")),
                .Tipologia = CType(CInt(r("Tipologia")), GraficosPublicacoesEnums.TipoGrafico),
                .Tamanho = CType(CInt(r("Tamanho")), GraficosPublicacoesEnums.TamanhoGrafico),
                .Opcao1 = CStr(r("Opcao1")),
                .Opcao2 = CStr(r("Opcao2"))}).ToList
        End Function

        ''' <summary>Inserts (Id = 0) or updates the chart; returns it with its Id.</summary>
        Public Shared Function Save(g As GraficoPublicacoes) As GraficoPublicacoes
            ' The same parameters serve insert and update; the insert ignores @id.
            Dim p = {New SqlParameter("@id", g.Id), New SqlParameter("@questionarioId", If(g.QuestionarioId, "")), New SqlParameter("@titulo", If(g.Titulo, "")),
                     New SqlParameter("@tipologia", CInt(g.Tipologia)), New SqlParameter("@tamanho", CInt(g.Tamanho)),
                     New SqlParameter("@opcao1", If(g.Opcao1, "")), New SqlParameter("@opcao2", If(g.Opcao2, ""))}
            ' After the insert, g.Id holds the key from LAST_INSERT_ID, so saving the same object
            ' again updates that row rather than adding a second one.
            If g.Id = 0 Then
                g.Id = CInt(SQL.S(BdItem.Basico, "INSERT INTO GraficoPublicacoes (QuestionarioId, Titulo, Tipologia, Tamanho, Opcao1, Opcao2) VALUES (@questionarioId, @titulo, @tipologia, @tamanho, @opcao1, @opcao2); SELECT LAST_INSERT_ID()", p))
            Else
                ' Overwrites every column with g's values.
                SQL.X(BdItem.Basico, "UPDATE GraficoPublicacoes SET QuestionarioId = @questionarioId, Titulo = @titulo, Tipologia = @tipologia, Tamanho = @tamanho, Opcao1 = @opcao1, Opcao2 = @opcao2 WHERE Id = @id", p)
            End If
            Return g
        End Function

        ''' <summary>
        ''' Removes the row by Id alone; an unknown Id deletes nothing.
        ''' </summary>
        Public Shared Sub Delete(g As GraficoPublicacoes)
            SQL.X(BdItem.Basico, "DELETE FROM GraficoPublicacoes WHERE Id = @id", New SqlParameter("@id", g.Id))
        End Sub

        Public Shared Function GetSingleColumnData(g As GraficoPublicacoes, l As List(Of Atividades.Atividade)) As List(Of InfoGrafico)
            ' Unlike the activity overloads in GraficosService, no objectives list is passed here.
            Return Contagem.SingleColumn(GraficosService.Respostas(l), g.Opcao1, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetMultiColumnData(g As GraficoPublicacoes, l As List(Of Atividades.Atividade)) As List(Of InfoGrafico)
            Return Contagem.MultiColumn(GraficosService.Respostas(l), g.Opcao1, g.Opcao2, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetSingleColumnData(g As GraficoPublicacoes, l As List(Of Atividades.StudentResponse)) As List(Of InfoGrafico)
            Return Contagem.SingleColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetMultiColumnData(g As GraficoPublicacoes, l As List(Of Atividades.StudentResponse)) As List(Of InfoGrafico)
            Return Contagem.MultiColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, g.Opcao2, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetSingleColumnData(g As GraficoPublicacoes, l As List(Of Atividades.AvaliacaoParticipanteNaoAluno)) As List(Of InfoGrafico)
            Return Contagem.SingleColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, EmPercentagem(g), Nothing)
        End Function

        Public Shared Function GetMultiColumnData(g As GraficoPublicacoes, l As List(Of Atividades.AvaliacaoParticipanteNaoAluno)) As List(Of InfoGrafico)
            Return Contagem.MultiColumn(l.Select(Function(x) x.Respostas).ToList, g.Opcao1, g.Opcao2, EmPercentagem(g), Nothing)
        End Function

        ''' <summary>Barras is the percentage kind (the dialog's "%" button).</summary>
        Private Shared Function EmPercentagem(g As GraficoPublicacoes) As Boolean
            ' Barras is value 0, the same number as Graficos.TipoGrafico.Percentagem, so Barras
            ' gives percentages and BarrasAbs and Circular give counts.
            Return g.Tipologia = GraficosPublicacoesEnums.TipoGrafico.Barras
        End Function

    End Class

End Namespace
