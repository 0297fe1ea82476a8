Imports Nancy
Imports Nancy.Responses

Namespace WebAPI
Public Class Contabilidade
    Inherits NancyModule

    Public Sub New()
        MyBase.Get("api/contabilidade/{anoLetivo:int}") = Function(r) GetListaAtividades(r.anoLetivo)
    End Sub

    Private Function GetListaAtividades(anoLetivo As Integer) As Negotiation.Negotiator
        If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
            Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
        End If

        Dim lista As List(Of PAAServices.ExternalConnection.ExternalConnection.AtividadeContabilidade) = PAAServices.ExternalConnection.ExternalConnection.GetActivitiesContabilidade(anoLetivo)


        Return Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(lista)
    End Function

End Class
End Namespace
