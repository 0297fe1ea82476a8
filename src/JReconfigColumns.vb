' Lets the user choose which questionnaire question feeds each of two proposal columns, keyed by
' Proposta.DescricaoResumida and Proposta.Orcamento. Populate fills both combo boxes with the
' current school year's analysis questions and preselects earlier choices. Guardar sends the
' selections through EquivalenciasEscolhidas, while Limpar sends an empty dictionary.
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices
Imports PAAServices.Questionarios

Public Class JReconfigColumns

    Inherits InovarMais.Core.Web.FormBase
    ''' <summary>
    ''' Event to retrieve result
    ''' </summary>
    Public Event EquivalenciasEscolhidas(d As Dictionary(Of String, String))

    ''' <summary>
    ''' The question list must be bound first, so the stored values below have items to match.
    ''' </summary>
    Public Sub Populate(d As Dictionary(Of String, String))
        PreenchePerguntas()

        cmbQ1.SelectedValue = d.Try(Proposta.DescricaoResumida, "")
        cmbQ2.SelectedValue = d.Try(Proposta.Orcamento, "")
    End Sub

    Private Sub PreenchePerguntas()
        Dim perguntas = AnalysisHelper.GetAnalysisQuestionary(UserSession.Get().AnoLetivo)
        Dim dtPerguntas = New DataTable()
        dtPerguntas.SetStructure(Of String, String)()
        ' Blank-key placeholder row, so choosing it stores "" for that column.
        dtPerguntas.Rows.Add("", "<Escolher os dados a mostrar>")

        For Each item In perguntas
            dtPerguntas.Rows.Add(item.ID, item.Texto) ' Adiciona perguntas do questionário
        Next

        cmbQ1.SetDataSource(dtPerguntas, "Key", "Value")
        ' The second combo gets its own copy rather than sharing one table with the first.
        cmbQ2.SetDataSource(dtPerguntas.Copy(), "Key", "Value")
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim d = New Dictionary(Of String, String)
        d(Proposta.DescricaoResumida) = cmbQ1.SelectedValue
        d(Proposta.Orcamento) = cmbQ2.SelectedValue

        Me.Close()
        Me.Dispose()

        ' Raised only after the form is closed and disposed, so handlers get just the dictionary.
        RaiseEvent EquivalenciasEscolhidas(d)
    End Sub

    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        Me.Close()
        Me.Dispose()

        RaiseEvent EquivalenciasEscolhidas(New Dictionary(Of String, String))
    End Sub
End Class
