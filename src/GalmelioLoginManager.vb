' Authenticates a user for an app against a remote support service, by one of two routes. A login
' longer than 32 characters that contains a colon is first tried as a signed code. If that fails,
' or for any other login, only addresses in the company e-mail domain go on to a password check.
' That check encrypts the credentials with a fresh key, posts them, and decrypts the reply with
' the same key. Service and decryption failures give an invalid status rather than an exception.
Imports System.Text
Imports InovarMais.Core
Imports InovarMais.Core.Auth
Imports InovarMais.Core.Shared
Imports RestSharp
Imports ServiceStack.Text

Public Class GalmelioLoginManager
    Public Class ValidationStatus
        Public Property Valid As Boolean
        Public Property UserName As String
        Public Property UserGalmelio As Boolean
    End Class
    Private Class Signature
        Public Property token As String
        Public Property app As Integer
    End Class
    Private Class SignedInfo
        Public Property signature As String
        Public Property user As String
    End Class
    Public Shared Function Validate(user As String, pass As String, app As AppItem) As ValidationStatus
        ' A failed code check does not end validation; it falls through to the password route.
        If user.Length > 32 And user.Contains(":") Then
            Dim result = ValidateWithCode(user, app)
            If result.Valid Then
                Return result
            End If
        End If

        ' The domain test trims and lowercases, but the untrimmed user is what gets encrypted and
        ' sent.
        If user.ToLower.Trim.EndsWith("@company.example") = False Then
            Return New ValidationStatus With {.Valid = False, .UserGalmelio = False}
        End If

        ' The new GUID both names the endpoint and keys the encryption, so only this request's key
        ' can read the reply.
        Dim key = Guid.NewGuid.ToString
        Dim token = GalmelioToken.Encrypt(user, pass, app, key)

        Dim client As New RestSharp.RestClient("https://support.company.example/")
        Dim request As New RestSharp.RestRequest("api/" & key, Method.POST)
        request.AddJsonBody(token)
        Dim response = client.Execute(request)

        Try
            ' Quotes are stripped from the returned JSON string; an unreadable reply is caught and
            ' reported as invalid.
            Dim t = GalmelioToken.Decrypt(response.Content.Replace("""", ""), key)
            If t IsNot Nothing Then
                If Not String.IsNullOrEmpty(t.Login) Then
                    Return New ValidationStatus With {.Valid = True, .UserName = t.Login, .UserGalmelio = True}
                End If
            End If
        Catch ex As Exception

        End Try

        Return New ValidationStatus With {.Valid = False, .UserName = "", .UserGalmelio = False}

    End Function

    Public Shared Function ValidateWithCode(login As String, app As AppItem) As ValidationStatus
        Try
            ' For "abc:xyz", user is "abc" and signature is "xyz"; a login without a colon throws
            ' here and is returned as invalid.
            Dim sc = login.Split(":"c)
            Dim signature = sc(1)
            Dim user = sc(0)

            Dim s As New Signature With {.token = user, .app = CInt(app)}

            Dim rc As New RestClient("https://support.company.example/")
            Dim req As New RestRequest("api/ValidateCode/", Method.POST)
            req.AddJsonBody(s)
            Dim result = rc.Execute(req)
            Dim token = result.Content.FromJson(Of SignedInfo)()

            Dim sgn = Convert.FromBase64String(token.signature)
            Dim b = (New UnicodeEncoding).GetBytes(user)

            ' The service's base64 signature is checked against the UTF-16 bytes of the user part;
            ' the returned name comes from the service, not the login.
            If HashAndSign.VerifySignedHash(b, sgn, signature) Then

                Return New ValidationStatus With {.Valid = True, .UserName = token.user, .UserGalmelio = True}
            End If

            Return New ValidationStatus With {.Valid = False, .UserName = "", .UserGalmelio = False}
        Catch ex As Exception
            Return New ValidationStatus With {.Valid = False, .UserName = "", .UserGalmelio = False}
        End Try

    End Function
End Class
