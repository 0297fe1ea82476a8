Imports PAAServices.Objetivos
Imports PAAServices.Opcoes
Imports PAAServices.Pessoas
Imports System.Web
Imports Nancy
Imports Nancy.Security
Imports Nancy.Responses.Negotiation
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores
Imports PAAServices.ExternalConnection
Imports PAAServices.DadosEscola

Namespace WebAPI

    Public Class Portal
        Inherits SecuredModule

        Public Sub New()
            MyBase.New()
            [Get]("api/portal/activitiesbetweendates") = Function(x) GetActivitiesBetweenDates()

            [Get]("api/portal/schoolname") = Function(x) GetSchoolName()

            [Get]("api/portal/activitydetail/{idAtv:int}") = Function(x) GetDetail(x.idAtv)

            [Get]("api/portal/image/{idAtv:int}") = Function(x) GetImage(x.idAtv)
        End Sub

        Private Function GetSchoolName() As Negotiator
            Dim d = PAAServices.DadosEscola.DadosEscolaService.Get()

            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(New With {.SchoolName = d.Nome})
        End Function

        ''' <summary>
        ''' Returna Eventos para o Portal
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetActivitiesBetweenDates() As Negotiator
            Dim d = PAAServices.ExternalConnection.ExternalConnection.GetActivitiesBetweenDates()
            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(d)

        End Function

        ''' <summary>
        ''' Obtem os dados de uma atividade 
        ''' </summary>
        ''' <param name="idAtiv"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetDetail(idAtiv As Integer) As Negotiator
            Dim a = PAAServices.ExternalConnection.ExternalConnection.GetAtivityDetailToStringList(idAtiv)
            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(a)
        End Function

        Private Function GetImage(idAtiv As Integer) As Response
            Dim bytesImage = PAAServices.ExternalConnection.ExternalConnection.GetImage(idAtiv)
            If bytesImage Is Nothing Then
                Return CType(HttpStatusCode.NoContent, Response)
            End If
            Dim ms As New System.IO.MemoryStream(bytesImage.Image)
            Dim contentType = "image/jpeg"
            If System.IO.Path.GetExtension(bytesImage.Name).ToLowerInvariant() = ".png" Then
                contentType = "image/png"
            End If
            Dim img As Response = Me.Response.FromStream(ms, contentType)
            Return img
        End Function
    End Class


End Namespace
