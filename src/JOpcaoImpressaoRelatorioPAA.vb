''' <summary>
''' Collects report options from radio buttons and a checkbox, then closes the form and raises
''' Imprime so a subscriber can produce the report. The PDF and Word buttons read the same controls
''' the same way and differ only in the document type they pass.
''' </summary>
Public Class JOpcaoImpressaoRelatorioPAA
  Inherits InovarMais.Core.Web.FormBase

  Public Event Imprime(op As TipoDadosRelatorioPAA, tipoDoc As ImpressoesHelper.TipoDoc, _
                       comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, p As Periodo)

  Private Sub btPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPdf.Click

    ' If no data radio button is checked, op and organizacao keep their enum default values; if
    ' several were checked, the last matching If wins.
    Dim op As TipoDadosRelatorioPAA
    If (rbtTotal.Checked) Then op = TipoDadosRelatorioPAA.Total
    If (rbtAprovadas.Checked) Then op = TipoDadosRelatorioPAA.PropostasAprovadas
    If (rbtSubmetidas.Checked) Then op = TipoDadosRelatorioPAA.PropostasSubmetidas
    Dim organizacao As OrganizacaoRelatorioPAA
    If (rbtAltura.Checked) Then organizacao = OrganizacaoRelatorioPAA.AlturaRealizacao
    If (rbtCategoria.Checked) Then organizacao = OrganizacaoRelatorioPAA.CategoriaModalidade
    If (rbtEstrutura.Checked) Then organizacao = OrganizacaoRelatorioPAA.EstruturaArea

    Dim per As Periodo = Periodo.Todos
    If rbt1P.Checked Then per = Periodo.Periodo1
    If rbt2P.Checked Then per = Periodo.Periodo2
    If rbt3P.Checked Then per = Periodo.Periodo3
    If rbtGlobal.Checked Then per = Periodo.Todos
    Dim comTextos As Boolean = ckbTextos.Checked

    ' All choices are copied into locals first, so the event still carries them after the form is
    ' closed and disposed.
    Me.Close()
    Me.Dispose()
    RaiseEvent Imprime(op, ImpressoesHelper.TipoDoc.PDF, comTextos, organizacao, per)

  End Sub

  Private Sub btDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDoc.Click
    ' This is the same reading as btPdf_Click, but it raises Imprime with Word.
    Dim op As TipoDadosRelatorioPAA
    If (rbtTotal.Checked) Then op = TipoDadosRelatorioPAA.Total
    If (rbtAprovadas.Checked) Then op = TipoDadosRelatorioPAA.PropostasAprovadas
    If (rbtSubmetidas.Checked) Then op = TipoDadosRelatorioPAA.PropostasSubmetidas
    Dim organizacao As OrganizacaoRelatorioPAA
    If (rbtAltura.Checked) Then organizacao = OrganizacaoRelatorioPAA.AlturaRealizacao
    If (rbtCategoria.Checked) Then organizacao = OrganizacaoRelatorioPAA.CategoriaModalidade
    If (rbtEstrutura.Checked) Then organizacao = OrganizacaoRelatorioPAA.EstruturaArea


    Dim per As Periodo = Periodo.Todos
    If rbt1P.Checked Then per = Periodo.Periodo1
    If rbt2P.Checked Then per = Periodo.Periodo2
    If rbt3P.Checked Then per = Periodo.Periodo3
    If rbtGlobal.Checked Then per = Periodo.Todos
    Dim comTextos As Boolean = ckbTextos.Checked

    Me.Close()
    Me.Dispose()
    RaiseEvent Imprime(op, ImpressoesHelper.TipoDoc.Word, comTextos, organizacao, per)
  End Sub

  Private Sub rbtAltura_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbtAltura.CheckedChanged, rbtGlobal.CheckedChanged
    ' This runs on changes to either rbtAltura or rbtGlobal. ckbTextos is shown only while
    ' rbtAltura is checked, but its Checked value is passed even when hidden.
    ckbTextos.Visible = rbtAltura.Checked
  End Sub
End Class
