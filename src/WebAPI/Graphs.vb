Imports PAAServices.ExternalConnection
Imports PAAServices.Graficos
Imports Nancy
Imports Nancy.Responses.Negotiation
Imports System.Web

Namespace WebAPI
    Public Class Graphs
        Inherits NancyModule

        Public Sub New()
            MyBase.New()
            [Get]("api/Graphs/{idGrafico:int}/{anoLetivo:int}") = Function(x) GetHtmlGraph(x.idGrafico, x.anoLetivo)
        End Sub

        ''' <summary>
        ''' Obtem o corpo do grafico
        ''' </summary>
        ''' <param name="idGraf"></param>
        ''' <param name="anoLetivo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetHtmlGraph(idGraf As Integer, anoLetivo As Integer) As Negotiator
            Dim graf = ExternalConnection.GetGraph(idGraf, anoLetivo)
            If (graf Is Nothing) Then
                Return Me.Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If
            Select Case graf.SelectedChartType
                Case GraphToHtml.ChartType.Donut
                    Dim model As New ModelDonutAndSingle() With {
                        .Column1 = "'string', 'element'",
                        .Column2 = "'number', 'value'",
                        .DataSource = OneSerie(graf),
                        .divWidth = graf.CurrentWidth,
                        .divHeight = graf.CurrentHeight,
                        .Titulo = graf.CurrentChartTitle
                    }
                    Return Me.View("Views/Donut.html", model)

                Case GraphToHtml.ChartType.Single
                    Dim dadosTabela As Tuple(Of String, String) = OneSingleBar(graf)
                    Dim model As New ModelDonutAndSingle() With {
                        .Column1 = dadosTabela.Item2,
                        .Column2 = "'number', 'value'",
                        .DataSource = dadosTabela.Item1,
                        .divWidth = graf.CurrentWidth,
                        .divHeight = graf.CurrentHeight,
                        .Titulo = graf.CurrentChartTitle
                    }
                    Return Me.View("Views/SingleSerie.html", model)

                Case GraphToHtml.ChartType.MultiBar
                    Dim model As New ModelMultiSeries() With {
                        .DataSource = BuildMulti(graf),
                        .divWidth = graf.CurrentWidth,
                        .divHeight = graf.CurrentHeight,
                        .Titulo = graf.CurrentChartTitle
                    }
                    Return Me.View("Views/MultiSeries.html", model)

                Case Else
                    Return Me.Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End Select
        End Function

        ''' <summary>
        ''' Formata pontos para Donut e graf com uma só série
        ''' </summary>
        ''' <param name="g"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function OneSerie(g As GraphToHtml) As String
            Dim points As New List(Of String)()
            For Each info In g.DataSource
                If (info.DicValues.Count = 0) Then
                    Continue For
                End If
                points.Add("['" + HttpUtility.JavaScriptStringEncode(info.SerieName) + "'," + Math.Round(info.DicValues.First().Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", ".") + "]")
            Next
            Return "[" + String.Join(",", points) + "]"
        End Function

        ''' <summary>
        ''' Formata pontos para graf com uma só série, onde a série contem apenas uma barra Ex: % Satisfeitos
        ''' </summary>
        ''' <param name="g"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function OneSingleBar(g As GraphToHtml) As Tuple(Of String, String)
            Dim points As New List(Of String)()
            Dim nomeBarra As String = ""
            For Each info In g.DataSource
                If (info.DicValues.Count = 0) Then
                    Continue For
                End If
                nomeBarra = "'string', '" + HttpUtility.JavaScriptStringEncode(info.DicValues.First().Key) + "'"
                points.Add("['" + HttpUtility.JavaScriptStringEncode(info.SerieName) + "'," + Math.Round(info.DicValues.First().Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", ".") + "]")
            Next
            Return New Tuple(Of String, String)("[" + String.Join(",", points) + "]", nomeBarra)
        End Function


        ''' <summary>
        ''' Formata pontos paragraf de barras, com séries e cada série tem diferentes barras.  Ex:sexo- masculino e femin
        ''' </summary>
        ''' <param name="g"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function BuildMulti(g As GraphToHtml) As String
            Dim points As New List(Of String)()

            If (g.DataSource.Count = 0) Then
                Return "[]"
            End If
            If (g.DataSource.First().DicValues.Count = 0) Then
                Return "[]"
            End If

            points.Add("['" + HttpUtility.JavaScriptStringEncode(g.CurrentChartTitle) + "'," + String.Join(",", g.DataSource.First().DicValues.Keys.Select(Function(x) "'" + HttpUtility.JavaScriptStringEncode(x) + "'")) + "]")

            For Each info In g.DataSource
                Dim values As New List(Of String)()
                For Each kv As KeyValuePair(Of String, Double) In info.DicValues
                    values.Add(Math.Round(kv.Value, 2, MidpointRounding.AwayFromZero).ToString().Replace(",", "."))
                Next
                points.Add("['" + HttpUtility.JavaScriptStringEncode(info.SerieName) + "'," + String.Join(",", values) + "]")
            Next

            Return "[" + String.Join(",", points) + "]"
        End Function

    End Class
End Namespace
