Imports PAAServices.ExternalConnection
Imports PAAServices.Graficos
Imports Nancy
Imports Nancy.ModelBinding
Imports Nancy.Responses.Negotiation
Imports System.Web

Namespace WebAPI
    Public Class Questionary
        Inherits NancyModule

        Public Sub New()
            MyBase.New()
            [Get]("api/questionary/{processo:int}/{anoLetivo:int}") = Function(x) GetQuestionary(x.processo, x.anoLetivo)

            Post("api/questionary") = Function(x As Object) SaveQuestionary(Me.Bind(Of StudentQuestionary)())
        End Sub

        Private Function GetQuestionary(processo As Integer, anoLetivo As Integer) As Negotiator
            Dim values As List(Of StudentQuestionary) = ExternalConnection.GetStudentQuestionary(CStr(processo), anoLetivo)

            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(values)
        End Function

        Private Function SaveQuestionary(q As StudentQuestionary) As Negotiator
            ExternalConnection.SaveStudentQuestionary(q)
            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK)
        End Function

    End Class
End Namespace
