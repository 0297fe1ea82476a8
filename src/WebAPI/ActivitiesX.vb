Imports Nancy
Imports Nancy.Responses

Namespace WebAPI

    Public Class ActivitiesX
        Inherits NancyModule

        Public Sub New()
            MyBase.Get("api/weekactivities/{data}") = Function(r) GetWeekActivities(r.data)
            MyBase.Get("api/dayactivities/{data}") = Function(r) GetDayActivities(r.data)
            MyBase.Get("api/activitiesbetweendates/{dataFrom}/{dataTo}/{anoLetivo:int}") = Function(r) GetActivitiesBetweenDates(r.dataFrom, r.dataTo, r.anoLetivo)
            MyBase.Get("api/activities/{processo:int}/{anoLetivo:int}") = Function(r) GetActivities(r.processo, r.anoLetivo)
            MyBase.Get("api/classactivities/{programa}/{classId:int}") = Function(r) GetClassActivities(r.programa, r.classId)
            MyBase.Get("api/performedActivities/{anoLetivo:int}") = Function(r) GetAtividadesRealizadas(r.anoLetivo)
            MyBase.Get("api/userPerformedActivities/{anoLetivo:int}/{idUser:int}") = Function(r) GetAtividadesDoUtilizadorRealizadas(r.anoLetivo, r.idUser)
            MyBase.Get("api/userActivities/{anoLetivo:int}/{idUser:int}") = Function(r) GetAtividadesDoUtilizador(r.anoLetivo, r.idUser)
            MyBase.Get("api/performedActivitiesList/{anoLetivo:int}/{idUser:int}") = Function(r) GetListaAtividadesDoUtilizador(r.anoLetivo, r.idUser)
        End Sub

        Private Function GetListaAtividadesDoUtilizador(ByVal anoLetivo As Integer, ByVal idUtilizador As Integer) As Negotiation.Negotiator
            If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If

            Dim values As List(Of PAAServices.ExternalConnection.StudentActivities) = PAAServices.ExternalConnection.ExternalConnection.GetUserActivitieList(anoLetivo, idUtilizador)

            Return Negotiate.WithStatusCode(HttpStatusCode.OK) _
                            .WithContentType("application/json") _
                            .WithModel(values)
        End Function

        Private Function GetAtividadesDoUtilizador(ByVal anoLetivo As Integer, ByVal idUtilizador As Integer) As Negotiation.Negotiator
            If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If

            Dim value As Integer = PAAServices.ExternalConnection.ExternalConnection.GetUserActivities(anoLetivo, idUtilizador)

            Return Negotiate.WithStatusCode(HttpStatusCode.OK) _
                            .WithContentType("application/json") _
                            .WithModel(value)
        End Function

        Private Function GetAtividadesDoUtilizadorRealizadas(ByVal anoLetivo As Integer, ByVal idUtilizador As Integer) As Negotiation.Negotiator
            If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If

            Dim value As PAAServices.ExternalConnection.ExternalConnection.GaugeChartValues = PAAServices.ExternalConnection.ExternalConnection.GetPerformedActivities(anoLetivo, idUtilizador)

            Return Negotiate.WithStatusCode(HttpStatusCode.OK) _
                            .WithContentType("application/json") _
                            .WithModel(value)
        End Function

        Private Function GetAtividadesRealizadas(ByVal anoLetivo As Integer) As Negotiation.Negotiator
            If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If

            Dim value As PAAServices.ExternalConnection.ExternalConnection.GaugeChartValues = PAAServices.ExternalConnection.ExternalConnection.GetPerformedActivities(anoLetivo)

            Return Negotiate.WithStatusCode(HttpStatusCode.OK) _
                            .WithContentType("application/json") _
                            .WithModel(value)
        End Function

        Private Function GetActivities(ByVal processo As Integer, ByVal anoLetivo As Integer) As Negotiation.Negotiator
            If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If

            Dim values As List(Of PAAServices.ExternalConnection.StudentActivities) = PAAServices.ExternalConnection.ExternalConnection.GetStudentActivities(processo, anoLetivo)

            Return Negotiate.WithStatusCode(HttpStatusCode.OK) _
                            .WithContentType("application/json") _
                            .WithModel(values)
        End Function

        Private Function GetDayActivities(ByVal data As String) As Negotiation.Negotiator
            If Not PAAServices.DadosEscola.DadosEscolaService.EndpointsDisponiveis Then
                Return Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If

            If Not InovarMais.Core.Extensions.Dates.IsDate(data) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.ExpectationFailed) '417 - Expectation Failed (A data enviada, não é valida)
            End If

            Dim dateValue As Date = CDate(data)
            Dim values As List(Of PAAServices.ExternalConnection.ActivitiesToHtml) = PAAServices.ExternalConnection.ExternalConnection.GetDateActivities(dateValue)
            Dim model As New ModelTable
            model.Content = values

            Return View("Views/ActivitiesTable.html", model)
        End Function

        Private Function GetWeekActivities(ByVal data As String) As Negotiation.Negotiator
            If Not PAAServices.DadosEscola.DadosEscolaService.EndpointsDisponiveis Then
                Return Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If

            If Not InovarMais.Core.Extensions.Dates.IsDate(data) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.ExpectationFailed) '417 - Expectation Failed (A data enviada, não é valida)
            End If

            Dim dataIn As Date = CDate(data)
            Dim dates As List(Of Date) = InovarMais.Core.Extensions.Dates.GetWeekDates(dataIn, False)
            Dim listToHtml As New List(Of PAAServices.ExternalConnection.ActivitiesToHtml)
            For Each item As Date In dates
                listToHtml.AddRange(PAAServices.ExternalConnection.ExternalConnection.GetDateActivities(item))
            Next

            Dim model As New ModelTable
            model.Content = listToHtml.Distinct().ToList()

            Return View("Views/ActivitiesTable.html", model)
        End Function

        Private Function GetActivitiesBetweenDates(ByVal dataFrom As String, ByVal dataTo As String, ByVal anoLetivo As Integer) As Negotiation.Negotiator
            If Not PAAServices.DadosEscola.DadosEscolaService.EndpointsDisponiveis Then
                Return Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If

            If Not InovarMais.Core.Extensions.Dates.IsDate(dataFrom) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.ExpectationFailed) '417 - Expectation Failed (A data enviada, não é valida)
            End If

            If Not InovarMais.Core.Extensions.Dates.IsDate(dataTo) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.ExpectationFailed) '417 - Expectation Failed (A data enviada, não é valida)
            End If

            Dim values As List(Of PAAServices.ExternalConnection.ActivitiesToHtml) = PAAServices.ExternalConnection.ExternalConnection.GetActivitiesBetweenDates(CDate(dataFrom), CDate(dataTo), anoLetivo)
            Dim model As New ModelTable
            model.Content = values.Distinct().ToList()

            Return View("Views/ActivitiesTable.html", model)
        End Function

        Private Function GetClassActivities(ByVal app As String, ByVal classId As Integer) As Negotiation.Negotiator
            If Not InovarApplicationValidator.Valid(Context.Request.Headers) Then
                Return Negotiate.WithStatusCode(HttpStatusCode.NotFound)
            End If

            Dim values As List(Of PAAServices.ExternalConnection.StudentActivities) = PAAServices.ExternalConnection.ExternalConnection.GetClassActivities(app, classId)

            Return Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(values)
        End Function

    End Class

End Namespace
