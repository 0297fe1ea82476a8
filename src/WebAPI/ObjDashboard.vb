' Carries data only, with no logic: the counts are Integers, while gauge values and chart sources
' are Strings that the view receives exactly as the filler wrote them.
Namespace WebAPI

	''' <summary>
	''' The model of Views/DashBoard.html that WebAPI.Dashboard fills: the year's counters, the
	''' percentages of the gauges (with a dot as decimal mark) and the chart literals.
	''' </summary>
	Public Class ObjDashboard
		Public Property propostasAprovadas As String
		Public Property atividadesRealizadas As String
		Public Property atividadesRealizadasRedLine As String

		''' <summary>
		''' These are plain counts, and nothing here keeps them consistent with one another, so any
		''' sum or ratio between them is for the filler to get right.
		''' </summary>
		Public Property numPropostas As Integer
		Public Property numSubmetidas As Integer
		Public Property numValidadas As Integer
		Public Property numDevolvidas As Integer
		Public Property numAprovadas As Integer
		Public Property numAtividades As Integer
		Public Property numCanceladas As Integer
		Public Property numRealizadas As Integer

		''' <summary>
		''' The proposal and activity groups mirror each other name for name, and the sources for
		''' objectives and structure have no NomeColuna partner.
		''' </summary>
		Public Property dtSourceObjetivosPropostas As String
		Public Property dtSourceAlturaPropostas As String
		Public Property dtSourceAlturaPropostasNomeColuna As String
		Public Property dtSourceAnosPropostas As String
		Public Property dtSourceAnosPropostasNomeColuna As String
		Public Property dtSourceEstruturaPropostas As String
		Public Property dtSourceCategoriaPropostas As String
		Public Property dtSourceCategoriaPropostasNomeColuna As String

		Public Property dtSourceObjetivosAtividades As String
		Public Property dtSourceAlturaAtividades As String
		Public Property dtSourceAlturaAtividadesNomeColuna As String
		Public Property dtSourceAnosAtividades As String
		Public Property dtSourceAnosAtividadesNomeColuna As String
		Public Property dtSourceEstruturaAtividades As String
		Public Property dtSourceCategoriaAtividades As String
		Public Property dtSourceCategoriaAtividadesNomeColuna As String
	End Class

End Namespace
