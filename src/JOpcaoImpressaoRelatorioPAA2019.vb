' A dialog for choosing how to print a PAA report: the data set, the organisation, a period
' (Global or one active moment of the year) and whether to include texts. Populate must run before
' the dialog is shown so the period combo has entries. Both buttons read the same controls, close
' and dispose the form, then raise Imprime with PDF or Word.
Imports CalneVex.ImpressoesHelper
Imports PAAServices.Momentos

Public Class JOpcaoImpressaoRelatorioPAA2019

    Public Event Imprime(ByVal op As TipoDadosRelatorioPAA, ByVal tipoDoc As TipoDoc, ByVal comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, p As Integer)

    Public Sub Populate(anoLetivo As Integer)
        Dim dt As New DataTable
        dt.SetStructure
        ' Key 0 labelled Global is added first, so the combo has at least one entry even when no
        ' moment is active.
        dt.Rows.Add(0, "Global")
        Dim momentos As List(Of Momento) = PAAServices.Momentos.MomentosService.Get(anoLetivo)
        ' Only active moments are listed.
        momentos.RemoveAll(Function(x) x.Ativo = False)
        momentos.ForEach(Sub(x) dt.Rows.Add(x.Id, x.Designacao))

        cmbIntervalo.SetDataSource(dt, "Key", "Value")
    End Sub

    Private Sub btPdf_Click(sender As Object, e As EventArgs) Handles btPdf.Click
        ' If no radio button is checked, opcao keeps the enum's default zero value; if several
        ' were checked, the last matching line wins.
        Dim opcao As TipoDadosRelatorioPAA
        If rbtTotal.Checked Then opcao = TipoDadosRelatorioPAA.Total
        If rbtAprovadas.Checked Then opcao = TipoDadosRelatorioPAA.PropostasAprovadas
        If rbtSubmetidas.Checked Then opcao = TipoDadosRelatorioPAA.PropostasSubmetidas
        Dim organizacao As OrganizacaoRelatorioPAA
        If rbtAltura.Checked Then organizacao = OrganizacaoRelatorioPAA.AlturaRealizacao
        If rbtCategoria.Checked Then organizacao = OrganizacaoRelatorioPAA.CategoriaModalidade
        If rbtEstrutura.Checked Then organizacao = OrganizacaoRelatorioPAA.EstruturaArea
        ' Key of the selected row: 0 for Global, otherwise a moment Id.
        Dim p As Integer = cmbIntervalo.SelectedValue
        Dim comTextos As Boolean = Me.ckbTextos.Checked

        ' All choices are copied to locals before closing and disposing, so the event carries them
        ' without touching disposed controls.
        Me.Close()
        Me.Dispose()

        RaiseEvent Imprime(opcao, TipoDoc.PDF, comTextos, organizacao, p)
    End Sub

    Private Sub btDoc_Click(sender As Object, e As EventArgs) Handles btDoc.Click
        Dim opcao As TipoDadosRelatorioPAA
        If rbtTotal.Checked Then opcao = TipoDadosRelatorioPAA.Total
        If rbtAprovadas.Checked Then opcao = TipoDadosRelatorioPAA.PropostasAprovadas
        If rbtSubmetidas.Checked Then opcao = TipoDadosRelatorioPAA.PropostasSubmetidas
        Dim organizacao As OrganizacaoRelatorioPAA
        If rbtAltura.Checked Then organizacao = OrganizacaoRelatorioPAA.AlturaRealizacao
        If rbtCategoria.Checked Then organizacao = OrganizacaoRelatorioPAA.CategoriaModalidade
        If rbtEstrutura.Checked Then organizacao = OrganizacaoRelatorioPAA.EstruturaArea
        Dim p As Integer = cmbIntervalo.SelectedValue
        Dim comTextos As Boolean = ckbTextos.Checked

        Me.Close()
        Me.Dispose()

        RaiseEvent Imprime(opcao, TipoDoc.Word, comTextos, organizacao, p)
    End Sub

    Private Sub rbtAltura_CheckedChanged(sender As Object, e As EventArgs) Handles rbtAltura.CheckedChanged
        ' The checkbox is hidden for other organisations, but its Checked value is still read and
        ' sent.
        Me.ckbTextos.Visible = rbtAltura.Checked
    End Sub
End Class
