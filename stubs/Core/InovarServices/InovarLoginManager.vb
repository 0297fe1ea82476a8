' Stand-in for the supplier's central sign-in (InovarLoginManager). It calls no outside host: it accepts
' only the tokens it issued itself (Issue, for a test or a try), kept in memory while the program runs.
Imports System.Collections.Concurrent
Imports InovarMais.Core.Shared

Namespace InovarServices

    Public NotInheritable Class InovarLoginManager

        Public Class ValidationResult
            Public Property Valid As Boolean
            Public Property UserName As String
        End Class

        Private Shared ReadOnly Emitidos As New ConcurrentDictionary(Of String, String)

        Private Sub New()
        End Sub

        ''' <summary>Issues a sign-in token for the user; Validate accepts it from then on.</summary>
        Public Shared Function Issue(userName As String) As String
            Dim token = Guid.NewGuid().ToString("N")
            Emitidos(token) = userName
            Return token
        End Function

        ''' <summary>
        ''' Valid (with the user's name) when the login is a token this stand-in issued. The app, the address and the
        ''' school's name are what the supplier's service was told; a stand-in that calls no host has no use for them.
        ''' </summary>
        Public Shared Function Validate(login As String, app As AppItem, baseUrl As String, schoolName As String) As ValidationResult
            Dim userName As String = Nothing
            If login IsNot Nothing AndAlso Emitidos.TryGetValue(login.Trim(), userName) Then
                Return New ValidationResult With {.Valid = True, .UserName = userName}
            End If
            Return New ValidationResult With {.Valid = False, .UserName = ""}
        End Function

        ''' <summary>The token carried by the start's arguments (the value of the "inovar" argument): the first non-empty one.</summary>
        Public Shared Function GetTokenFromQueryArgs(args As String()) As String
            Return args.Where(Function(a) Not String.IsNullOrEmpty(a)).Select(Function(a) Uri.UnescapeDataString(a.Trim())).FirstOrDefault()
        End Function

    End Class

End Namespace
