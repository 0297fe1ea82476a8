Imports Nancy
Imports Nancy.Responses.Negotiation
Imports PAAServices.ExternalConnection


Namespace WebAPI
Public Class TaskUnactiveTeachers
    Inherits NancyModule

    Sub New()
        Post("api/task/unactiveTeachers") = Function(r) UnactiveTeacherNotification()
    End Sub

    Private Function UnactiveTeacherNotification() As Negotiator
        Call PAAServices.ExternalConnection.UnactiveTeachers.Run()
        Return Negotiate.WithStatusCode(HttpStatusCode.OK)
    End Function

End Class
End Namespace
