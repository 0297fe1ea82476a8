''' <summary>
''' Application-wide data, shared by every session: the school's identification (loaded by
''' AplicacaoLoader at start) and which of the Inovar student databases this installation reaches.
''' </summary>
Public Class AppSession

    Public Class Escola
        Public Property Nome As String
        Public Property Morada As String
        Public Property Telefone As String
        Public Property Telemovel As String
        Public Property Fax As String
    End Class

    Public Shared Property InfoEscola As New Escola
    Public Shared Property temAluno As Boolean
    Public Shared Property temProfissional As Boolean
    Public Shared Property temRecorrente As Boolean
    Public Shared Property temEFA As Boolean

End Class
