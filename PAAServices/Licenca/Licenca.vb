Namespace Licenca

    ''' <summary>The licence stored for a major version (table Licenca): LicencaValue is a LicenseWeb's Encrypt().</summary>
    <Serializable>
    Public Class Licenca
        Public Property Id As Integer
        Public Property LicencaValue As String
        Public Property Versao As Integer
    End Class

End Namespace
