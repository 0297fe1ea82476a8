Imports Nancy
Imports Nancy.Responses
Imports System.Text
Imports System.Security.Cryptography

Namespace WebAPI
Public Class Anonimo
    Inherits NancyModule

    Public Sub New()
        MyBase.Get("api/Anonimo/run/{user}/{pw}") = Function(r) AnonimatoNoPrograma(r.user, r.pw)
    End Sub

    Private Function AnonimatoNoPrograma(ByVal login As String, ByVal pw As String) As Negotiation.Negotiator

        If login.ToUpper <> "MAINTENANCE" Then
            Return Negotiate.WithStatusCode(HttpStatusCode.MethodNotAllowed)
        End If

        If pw <> GeraPasswordDiaria() Then
            Return Negotiate.WithStatusCode(HttpStatusCode.MethodNotAllowed)
        End If

        Dim teste As New PAAServices.Auxilio.ClearDataToShow
        teste.clear()

        Return Negotiate.WithStatusCode(HttpStatusCode.OK)

    End Function

    ''' <summary>
    ''' Gera a Password diária, para executar rotinas especificas fora do horários de expediente.
    ''' </summary>
    Public Function GeraPasswordDiaria() As String
        Return ToMD5(InovarMais.Core.Extensions.Dates.To_ddmmyyyy_ZeroPadded(Now) & "<DAILY_PASSWORD_SALT>")
    End Function

    ''' <summary>
    ''' Converte o texto em MD5 
    ''' </summary>
    ''' <param name="txt">Texto para ser convertido em MD5</param>
    ''' <returns>String</returns>
    Public Function ToMD5(ByVal txt As String) As String
        Dim strMD5 As String = ""

        Using md5Hasher As MD5 = MD5.Create()
            Dim hashFromTxt As Byte() = md5Hasher.ComputeHash(Encoding.UTF8.GetBytes(txt))

            Dim builder As New StringBuilder()
            For i As Integer = 0 To hashFromTxt.Length - 1
                builder.Append(hashFromTxt(i).ToString("x2"))
            Next

            strMD5 = builder.ToString()
        End Using

        Return strMD5

    End Function

End Class
End Namespace
