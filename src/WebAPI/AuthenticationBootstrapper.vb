Imports Nancy
Imports Nancy.Authentication.Stateless
Imports Nancy.Bootstrapper
Imports Nancy.Security
Imports Nancy.TinyIoc
Imports System.IO
Imports System.IO.Compression
Imports InovarDiretorApi

Namespace WebAPI

    ''' <summary>
    ''' Bootstrapper authentication class, identifying system users based on special keys
    ''' </summary>
    Public Class AuthenticationBootstrapper
        Inherits DefaultNancyBootstrapper

#Region " Constants "

        Private Shared ReadOnly ValidMimes As List(Of String) = New List(Of String) From {"application/json", "application/json; charset=utf-8"}

#End Region

#Region " Overrides "

        ''' <summary>
        ''' Overriding the instance to add the security modules to the system
        ''' </summary>
        ''' <param name="container">IOC containers to inject security modules</param>
        ''' <param name="pipelines">Nancy Pipelines, like the request and error pipelines</param>
        Protected Overrides Sub ApplicationStartup(container As TinyIoCContainer, pipelines As IPipelines)

            MyBase.ApplicationStartup(container, pipelines)
            pipelines.AfterRequest += Sub(ctx) CheckForCompression(ctx)

            Dim config As New StatelessAuthenticationConfiguration(
                 Function(nancyContext)
                     If nancyContext.Request.Url.Path.StartsWith(EndPoints.PREFIXAPPWINGA) Then
                         Return Me.GetApiKeyFromIdentifierWinga(nancyContext, container)
                     ElseIf nancyContext.Request.Url.Path.StartsWith(EndPoints.PREFIXREPORT) Then
                         Return Me.GetApiKeyFromIdentifierAndCompareReports(nancyContext, container)
                     ElseIf nancyContext.Request.Url.Path.StartsWith(EndPoints.PREFIXPORTAL) Then
                         Return Me.GetApiKeyFromIdentifierAndComparePortal(nancyContext, container)
                     ElseIf nancyContext.Request.Url.Path.StartsWith(EndPoints.PREFIXDASHBOARD) Then
                         Return Me.GetApiKeyFromIdentifierAndCompareDashboard(nancyContext, container)
                     ElseIf nancyContext.Request.Url.Path.StartsWith(EndPoints.PREFIXDIRETOR) Then
                         Return ApiManager.ValidateUserFromContext(nancyContext)
                     Else
                         Return Nothing
                     End If
                 End Function)

            ' Inserindo um pipeline de validação de Forbidden
            pipelines.OnError += Function(ctx As NancyContext, ex As Exception) As Object
                                     If TypeOf ex Is UnauthorizedAccessException Then
                                         Return HttpStatusCode.Forbidden
                                     End If
                                     Return Nothing
                                 End Function

            StatelessAuthentication.Enable(pipelines, config)

        End Sub

        ''' <summary>
        ''' Container registry for module mapping on Api folder
        ''' </summary>
        ''' <param name="container">IOC container for module registering</param>
        Protected Overrides Sub ConfigureApplicationContainer(container As TinyIoCContainer)

            'register the SecuredModule instance
            container.Register(GetType(SecuredModule)).AsSingleton()

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Called in the configuration startup if the user is inserting an API Key that identifies the Winga App
        ''' </summary>
        Function GetApiKeyFromIdentifierWinga(context As NancyContext, container As TinyIoCContainer) As IUserIdentity
            Dim apikeyIdentifier As String = "apiKey"
            If context.Request.Headers.Keys.Select(Function(x) x.ToUpper).Contains(apikeyIdentifier.ToUpper) Then
                Dim apiKey As String = "WINGA_API_KEY_PLACEHOLDER"
                Dim value = context.Request.Headers.Where(Function(x) x.Key.ToUpper = apikeyIdentifier.ToUpper).FirstOrDefault.Value.FirstOrDefault
                If apiKey <> value Then
                    Return Nothing
                Else
                    Return ConsumerIdentity.ValidateAuthHeader("WinGA")
                End If
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Validation for reports key
        ''' </summary>
        Function GetApiKeyFromIdentifierAndCompareReports(context As NancyContext, container As TinyIoCContainer) As IUserIdentity
            Dim apiKey As String = "REPORTS_API_KEY_PLACEHOLDER"
            Dim apikeyIdentifier As String = "apikey"
            If Not context.Request.Headers.Keys.Select(Function(x) x.ToUpper).Contains(apikeyIdentifier.ToUpper) Then
                Return Nothing
            End If

            Dim mHeader = context.Request.Headers
            Dim value = mHeader.Where(Function(x) x.Key.ToUpper = apikeyIdentifier.ToUpper).FirstOrDefault.Value.FirstOrDefault
            If value Is Nothing OrElse value <> apiKey Then
                Return Nothing
            End If

            Return ConsumerIdentity.ValidateAuthHeader("Report")
        End Function

        ''' <summary>
        ''' Validation for Dashboard key
        ''' </summary>
        Function GetApiKeyFromIdentifierAndCompareDashboard(context As NancyContext, container As TinyIoCContainer) As IUserIdentity
            Dim apiKey As String = "DASHBOARD_API_KEY_PLACEHOLDER"
            Dim apikeyIdentifier As String = "apikey"

            If Not context.Request.Headers.Keys.Select(Function(x) x.ToUpper).Contains(apikeyIdentifier.ToUpper) Then
                Return Nothing
            End If

            Dim value = context.Request.Headers.Where(Function(x) x.Key.ToUpper = apikeyIdentifier.ToUpper).FirstOrDefault.Value.FirstOrDefault
            If value Is Nothing OrElse value <> apiKey Then
                Return Nothing
            End If

            Return ConsumerIdentity.ValidateAuthHeader("DASHBOARD")
        End Function

        ''' <summary>
        ''' Validação do parametro do diretor
        ''' </summary>
        Function GetApiKeyFromIdentifierAndCompareDiretor(context As NancyContext, container As TinyIoCContainer) As IUserIdentity
            Dim apiKey As String = "DIRETOR_API_KEY_PLACEHOLDER"
            Dim apikeyIdentifier As String = "apikey"

            If Not context.Request.Headers.Keys.Select(Function(x) x.ToUpper).Contains(apikeyIdentifier.ToUpper) Then
                Return Nothing
            End If

            Dim value = context.Request.Headers.Where(Function(x) x.Key.ToUpper = apikeyIdentifier.ToUpper).FirstOrDefault.Value.FirstOrDefault
            If value Is Nothing OrElse value <> apiKey Then
                Return Nothing
            End If

            Return ConsumerIdentity.ValidateAuthHeader("DIRETOR")
        End Function


        ''' <summary>
        ''' Realizando a validação da chave de acesso do Portal
        ''' </summary>
        Function GetApiKeyFromIdentifierAndComparePortal(context As NancyContext, container As TinyIoCContainer) As IUserIdentity
            Dim apiKey As String = "PORTAL_API_KEY_PREFIX_PLACEHOLDER" + CStr(Now.Year) + CStr(Now.Month) + CStr(Now.Day) + "PORTAL_API_KEY_SUFFIX_PLACEHOLDER"
            Dim apikeyIdentifier As String = "apikey"

            If Not context.Request.Headers.Keys.Select(Function(x) x.ToUpper).Contains(apikeyIdentifier.ToUpper) Then
                Return Nothing
            End If

            Dim mHeader = context.Request.Headers
            Dim value = mHeader.Where(Function(x) x.Key.ToUpper = apikeyIdentifier.ToUpper).FirstOrDefault.Value.FirstOrDefault
            If value Is Nothing OrElse value <> apiKey Then
                Return Nothing
            End If

            Return ConsumerIdentity.ValidateAuthHeader("PORTAL")
        End Function

#End Region

#Region " Methods (Compression) "

        ''' <summary>
        ''' Checks if the response is marked for compression and compresses the response accordingly
        ''' </summary>
        ''' <param name="context">Nancy context</param>
        Private Shared Sub CheckForCompression(context As NancyContext)
            If RequestIsGzipCompatible(context.Request) AndAlso context.Response.StatusCode = HttpStatusCode.OK AndAlso ResponseIsCompatibleMimeType(context.Response) AndAlso Not ContentLengthIsTooSmall(context.Response) Then
                CompressResponse(context.Response)
            End If
        End Sub

        ''' <summary>
        ''' Compresses the response
        ''' </summary>
        ''' <param name="response">Nancy response</param>
        Private Shared Sub CompressResponse(response As Response)
            response.Headers("Content-Encoding") = "gzip"
            Dim originalContents = response.Contents
            response.Contents = Sub(responseStream)
                                    Using gzipStream As New GZipStream(responseStream, CompressionMode.Compress)
                                        originalContents(gzipStream)
                                    End Using
                                End Sub
        End Sub

        ''' <summary>
        ''' Checks the size of the contents to see if it should be compressed
        ''' </summary>
        ''' <param name="response">Nancy response</param>
        ''' <returns>True if the contents should be compressed, false if not</returns>
        Private Shared Function ContentLengthIsTooSmall(response As Response) As Boolean
            Dim contentLength As String = ""
            If response.Headers.TryGetValue("Content-Length", contentLength) AndAlso Long.Parse(contentLength) < 4096 Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Checks based on a set of mimes if the response should be compressed
        ''' </summary>
        ''' <param name="response">Nancy response</param>
        ''' <returns>True if compressable, false if not</returns>
        Private Shared Function ResponseIsCompatibleMimeType(response As Response) As Boolean
            Return ValidMimes.Any(Function(x) x = response.ContentType)
        End Function

        ''' <summary>
        ''' Checks if the request accepts gzip encoding
        ''' </summary>
        ''' <param name="request">Nancy request</param>
        ''' <returns>True if supported, false if not</returns>
        Private Shared Function RequestIsGzipCompatible(request As Request) As Boolean
            Return request.Headers.AcceptEncoding.Any(Function(x) x.Contains("gzip"))
        End Function

#End Region

    End Class

End Namespace
