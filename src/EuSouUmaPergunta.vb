Imports PAAServices.Questionarios

''' <summary>
''' An answer widget of a questionnaire form (Flow, Combo, DataList ...): the forms read its answer and
''' check it through this, whatever the kind of question. Each widget has its own PopulateForm.
''' </summary>
Public Interface EuSouUmaPergunta
    Function Reposta() As PerguntaComRespostas
    Function RespostaInvalida() As Boolean
    Function RespostaNula() As Boolean
    Function Pergunta() As String
    Function SouSoDeLeitura() As Boolean
End Interface
