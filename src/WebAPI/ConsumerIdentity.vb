Imports Nancy.Security

Namespace WebAPI
    ''' <summary>
    ''' Class with composition to generate a generic user identity
    ''' </summary>
    Public Class ConsumerIdentity
        Implements IUserIdentity

#Region " Variables "

        ''' <summary>
        ''' Variable for indentifying the consumer key
        ''' </summary>
        Private _ConsumerKey As String

        ''' <summary>
        ''' Variable to determine the system claims
        ''' </summary>
        Private _Claims As IEnumerable(Of String)
#End Region

#Region " Properties "

        Public ReadOnly Property UserName As String Implements IUserIdentity.UserName
            Get
                Return Me._ConsumerKey
            End Get
        End Property

        Public ReadOnly Property Claims As IEnumerable(Of String) Implements IUserIdentity.Claims
            Get
                Return Me._Claims
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Creates a new userIdentity, simulating a Comsumer
        ''' </summary>
        ''' <param name="authHeader">Authorization header key that comes from the requesting User</param>
        ''' <returns>Generic user identity, based on ApiKey as string</returns>
        Friend Shared Function ValidateAuthHeader(authHeader As String) As IUserIdentity
            If String.IsNullOrEmpty(authHeader) Then
                Return Nothing
            End If

            Return New ConsumerIdentity() With {._ConsumerKey = authHeader}
        End Function

#End Region

    End Class


End Namespace
