' Stand-in for Nancy.Authentication.Stateless (Nancy 1.x, not served): each request's user comes from a function.
Imports Nancy.Bootstrapper
Imports Nancy.Security

Namespace Nancy.Authentication.Stateless

    ''' <summary>The function that gives the user of a request, or Nothing when the request carries none.</summary>
    Public Class StatelessAuthenticationConfiguration

        Public ReadOnly Property GetUserIdentity As Func(Of NancyContext, IUserIdentity)

        Public Sub New(getUserIdentity As Func(Of NancyContext, IUserIdentity))
            Me.GetUserIdentity = getUserIdentity
        End Sub

    End Class

    ''' <summary>Stateless authentication: before each request, Context.CurrentUser is set from the configuration's function.</summary>
    Public NotInheritable Class StatelessAuthentication

        Public Shared Sub Enable(pipelines As IPipelines, configuration As StatelessAuthenticationConfiguration)
            pipelines.BeforeRequest.AddItemToStartOfPipeline(
                Function(context As NancyContext) As Response
                    context.CurrentUser = configuration.GetUserIdentity(context)
                    Return Nothing
                End Function)
        End Sub

    End Class

End Namespace
