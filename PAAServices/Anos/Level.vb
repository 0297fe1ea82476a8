Namespace Anos

    ''' <summary>A school grade (table AnoEscolaridade). ID 0 (a new Level) stands for "no grade".</summary>
    <Serializable>
    Public Class Level
        Public Property ID As Integer
        Public Property NomeReduzido As String = ""
        Public Property NomeLongo As String = ""
        Public Property OrdemDeVisualizacao As Integer

        ''' <summary>The catalogue of grades, in display order.</summary>
        Public Shared ReadOnly Property All As List(Of Level)
            Get
                Return SQL.Q(BdItem.Basico, "SELECT Id, NomeReduzido, NomeLongo, OrdemDeVisualizacao FROM AnoEscolaridade ORDER BY OrdemDeVisualizacao, Id", SQL.EmptyParam()).
                    Rows.Cast(Of DataRow).Select(Function(r) New Level With {
                        .ID = CInt(r("Id")), .NomeReduzido = CStr(r("NomeReduzido")), .NomeLongo = CStr(r("NomeLongo")),
                        .OrdemDeVisualizacao = CInt(r("OrdemDeVisualizacao"))}).ToList()
            End Get
        End Property

        ''' <summary>The grade with this ID, or Nothing.</summary>
        Public Shared Function GetLevelByID(id As Integer) As Level
            Return All.FirstOrDefault(Function(x) x.ID = id)
        End Function

        ''' <summary>Two grades are the same grade when their IDs are (the catalogue is read afresh each time).</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, Level)
            Return o IsNot Nothing AndAlso o.ID = ID
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return ID
        End Function
    End Class

End Namespace
