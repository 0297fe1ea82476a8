Namespace Escolas

    ''' <summary>A school of the grouping; idCoordenador is the user id of its coordinator (0: none).</summary>
    <Serializable>
    Public Class Escola
        Public Property Id As Integer
        Public Property Nome As String = ""
        Public Property Sigla As String = ""
        Public Property Inativa As Boolean
        Public Property idCoordenador As Integer
    End Class

    ''' <summary>The grouping's own data.</summary>
    <Serializable>
    Public Class InfoAgrupamento
        Public Property Nome As String = ""
        Public Property Morada As String = ""
        Public Property Telefone As String = ""
        Public Property Telemovel As String = ""
        Public Property Fax As String = ""
    End Class

End Namespace
