''' <summary>
''' Checks whether a stored or typed text can be shown in the forms: the characters that XML cannot
''' carry (control characters, lone surrogates ...) cannot be sent to the browser.
''' </summary>
Public Class TextValidator

    Public Shared Function ContainsInvalidCharacters(texto As String) As Boolean
        If String.IsNullOrEmpty(texto) Then Return False
        Try
            System.Xml.XmlConvert.VerifyXmlChars(texto)
            Return False
        Catch ex As System.Xml.XmlException
            Return True
        End Try
    End Function

End Class
