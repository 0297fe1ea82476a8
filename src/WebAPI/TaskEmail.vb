Imports Nancy
Imports Nancy.Responses.Negotiation
Imports PAAServices.DadosEscola
Imports PAAServices


Namespace WebAPI
Public Class TaskEmail
    Inherits NancyModule
    Public Const TaskID As String = "DAILY_EMAIL_NOTIFICATION"


    Sub New()
        [Get]("api/task") = Function(r) EmailNotificationRunner()
        [Get]("api/tasks") = Function(r) EmailNotificationRunner()
    End Sub

    Private Function EmailNotificationRunner() As Negotiator

        Dim dados As PAAServices.DadosEscola.DadosEscola = DadosEscolaService.Get()

        If dados.NotificacoesNumHorario = True Then

            'It´s weekend
            If DateTime.Now.DayOfWeek = DayOfWeek.Saturday OrElse DateTime.Now.DayOfWeek = DayOfWeek.Sunday Then
                Return Negotiate.WithStatusCode(HttpStatusCode.OK)
            End If

            'Before configured daily schedule time.
            Dim scheduleDateTimeToday As DateTime = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, dados.HorarioNotificacao.Hour, dados.HorarioNotificacao.Minute, dados.HorarioNotificacao.Second)
            If DateTime.Compare(DateTime.Now, scheduleDateTimeToday) < 0 Then
                Return Negotiate.WithStatusCode(HttpStatusCode.OK)
            End If
        End If

        If Not TaskLogger.DailyLogTaskPAAService.CanBeRunned(TaskID) Then
            Return Negotiate.WithStatusCode(HttpStatusCode.OK)
        End If

        EmailNotifications.Run()
        TaskLogger.DailyLogTaskPAAService.Log(TaskID)

        Return Negotiate.WithStatusCode(HttpStatusCode.OK)
    End Function

End Class
End Namespace
