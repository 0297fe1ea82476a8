' Lets the user pick a period and whether to include tables, then closes and raises Imprime as a
' PDF or Word request.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports PAAServices
Imports PAAServices.Momentos
Imports InovarMais.Core.Ext

Public Class JOpcaoImpressaoAvaliacaoPAA2019
    Inherits FormBase

    Public Event Imprime(tipoDoc As ImpressoesHelper.TipoDoc, p As Periodo, incluirAtividades As Boolean)

    Public Sub Populate(anoLetivo As Integer)
        Dim dt As New DataTable
        dt.SetStructure()
        ' Id 0 is the Global entry, placed before the active moments.
        dt.Rows.Add(0, "Global")

        Dim m = MomentosService.Get(anoLetivo)
        ' Inactive moments are dropped, so only active ones can be chosen.
        m.RemoveAll(Function(x) x.Ativo = False)
        m.ForEach(Sub(x) dt.Rows.Add(x.Id, x.Designacao))

        cmbIntervalo.SetDataSource(dt, "Key", "Value")
    End Sub

    Private Sub btPdf_Click(sender As Object, e As EventArgs) Handles btPdf.Click
        ' Values are read before Close and Dispose, so the event still carries them; the selected
        ' id is cast directly to Periodo.
        Dim p As Integer = CInt(cmbIntervalo.SelectedValue)
        Dim comTabelas As Boolean = ckbTabelas.Checked

        Me.Close()
        Me.Dispose()

        RaiseEvent Imprime(ImpressoesHelper.TipoDoc.PDF, CType(p, Periodo), comTabelas)
    End Sub

    Private Sub btDoc_Click(sender As Object, e As EventArgs) Handles btDoc.Click
        Dim p As Integer = CInt(cmbIntervalo.SelectedValue)
        Dim comTabelas As Boolean = ckbTabelas.Checked

        Me.Close()
        Me.Dispose()

        RaiseEvent Imprime(ImpressoesHelper.TipoDoc.Word, CType(p, Periodo), comTabelas)
    End Sub
End Class
