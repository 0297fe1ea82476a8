''' <summary>One value of a chart: the category (FieldName), its series (SerieName) and the total.</summary>
Public Class DadosGrafico
    Public Property FieldName As String
    Public Property SerieName As String
    Public Property TotalField As Integer
End Class

''' <summary>How the report definitions lay out their data as rows.</summary>
Friend Module Layout

    ''' <summary>"nome: valor", or nothing when there is no valor.</summary>
    Friend Function Rotulo(nome As String, valor As String) As String
        Return If(String.IsNullOrEmpty(valor), "", nome & ": " & valor)
    End Function

    ''' <summary>A chart as a title row and a row for each value (its series left out when it repeats the category).</summary>
    Friend Sub Serie(linhas As List(Of String()), titulo As String, dados As IEnumerable(Of DadosGrafico))
        linhas.Add({titulo})
        For Each d In dados
            linhas.Add({d.FieldName, If(d.SerieName = d.FieldName, "", d.SerieName), d.TotalField.ToString()})
        Next
    End Sub

End Module
