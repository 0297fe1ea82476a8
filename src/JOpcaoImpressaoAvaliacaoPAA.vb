''' <summary>
''' Lets the user pick a period and whether to include activities, then closes and raises Imprime
''' with PDF or Word, depending on the button.
''' </summary>
Public Class JOpcaoImpressaoAvaliacaoPAA
    Inherits InovarMais.Core.Web.FormBase

    Public Event Imprime(tipoDoc As ImpressoesHelper.TipoDoc, p As Periodo, incluirAtividades As Boolean)

    Private Sub btPdf_Click(sender As Object, e As EventArgs) Handles btPdf.Click

        Dim per As Periodo = Periodo.Todos

        If Me.rbt1P.Checked Then per = Periodo.Periodo1
        If Me.rbt2P.Checked Then per = Periodo.Periodo2
        If Me.rbt3P.Checked Then per = Periodo.Periodo3
        If Me.rbtGlobal.Checked Then per = Periodo.Todos
        Dim comTabelas As Boolean = ckbTabelas.Checked

        ' Selections are copied to locals first because the form is closed and disposed before the
        ' event is raised.
        Me.Close()
        Me.Dispose()

        RaiseEvent Imprime(ImpressoesHelper.TipoDoc.PDF, per, comTabelas)

    End Sub

    ''' <summary>
    ''' Mirrors the PDF handler but requests Word output.
    ''' </summary>
    Private Sub btDoc_Click(sender As Object, e As EventArgs) Handles btDoc.Click

        Dim per As Periodo = Periodo.Todos

        If Me.rbt1P.Checked Then per = Periodo.Periodo1
        If Me.rbt2P.Checked Then per = Periodo.Periodo2
        If Me.rbt3P.Checked Then per = Periodo.Periodo3
        If Me.rbtGlobal.Checked Then per = Periodo.Todos
        Dim comTabelas As Boolean = ckbTabelas.Checked

        Me.Close()
        Me.Dispose()

        RaiseEvent Imprime(ImpressoesHelper.TipoDoc.Word, per, comTabelas)

    End Sub

End Class
