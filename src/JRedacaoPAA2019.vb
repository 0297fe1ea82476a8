Imports Gizmox.WebGUI.Forms
Imports System.Collections.Generic
Imports PAAServices.PlanosAnuais
Imports PAAServices.Momentos
Imports PAAServices.Impressao
Imports PAAServices.Ficheiros
Imports Gizmox.WebGUI.Common.Resources
Imports System.Linq
Imports InovarMais.Core
Imports System.Web
Public Class JRedacaoPAA2019
    Private changesToSave As Boolean
    Private _plano As PlanoAnual
    Private _textObject As TextoPlano2019

    Public Sub Populate(idPlano As Integer)
        _plano = PlanoAnualService.Get(idPlano)
        PreencheSeccao()
    End Sub

    Private Sub PreencheSeccao()
        RemoveHandler cmbSeccao.SelectedValueChanged, AddressOf Me.cmbSeccao_SelectedValueChanged
        Dim dt As New DataTable
        dt.SetStructure()
        dt.Rows.Add(0, "<Textos>")
        dt.Rows.Add(TipoTexto2019.Genérico, CType(TipoTexto.Genérico, TipoTexto).GetDescription)
        For Each mmt In MomentosService.Get(_plano.AnoLetivo)
            If mmt.Ativo Then
                dt.Rows.Add(mmt.Id, mmt.Designacao)
            End If
        Next

        dt.Rows.Add(TipoTexto2019.ContextualizaçãoDiagnóstica, CType(TipoTexto.ContextualizaçãoDiagnóstica, TipoTexto).GetDescription)

        cmbSeccao.SetDataSource(dt, "Key", "Value")
        AddHandler cmbSeccao.SelectedValueChanged, AddressOf Me.cmbSeccao_SelectedValueChanged
    End Sub

    Private Sub cmbSeccao_SelectedValueChanged(sender As Object, e As EventArgs)
        Dim pendentes As Boolean = changesToSave
        If _textObject IsNot Nothing Then
            _textObject.TituloText = txtNomeArea.Text
            _textObject.TextoText = txtTexto.Text
        End If
        If cmbSeccao.SelectedValue < 1 Then
            txtNomeArea.Text = ""
            txtTexto.Text = ""
            txtNomeArea.Enabled = False
            txtTexto.Enabled = False
            _textObject = Nothing
            changesToSave = pendentes
            Exit Sub
        End If

        _textObject = _plano.TextosPAA2019.Find(Function(x) x.IdMomento = cmbSeccao.SelectedValue)

        If _textObject Is Nothing Then
            _textObject = New TextoPlano2019
            _textObject.IdMomento = cmbSeccao.SelectedValue
            _textObject.IdTipoTexto = TipoTexto2019.Outro
            If {TipoTexto2019.Genérico, TipoTexto2019.ContextualizaçãoDiagnóstica}.Contains(_textObject.IdMomento) Then
                _textObject.IdTipoTexto = CType(cmbSeccao.SelectedValue, TipoTexto2019)
            End If
            _plano.TextosPAA2019.Add(_textObject)
        End If

        txtNomeArea.Text = _textObject.TituloText
        txtTexto.Text = _textObject.TextoText
        changesToSave = pendentes
        txtNomeArea.Enabled = True
        txtTexto.Enabled = True
    End Sub

    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        If _textObject IsNot Nothing Then
            _textObject.TituloText = txtNomeArea.Text
            _textObject.TextoText = txtTexto.Text
        End If

        changesToSave = False
        PlanoAnualService.Save(_plano)
    End Sub

    Private Sub btCriarPlano_Click(sender As Object, e As EventArgs) Handles btCriarPlano.Click
        Using frmOp As New JOpcaoImpressaoRelatorioPAA2019
            frmOp.Populate(_plano.AnoLetivo)
            AddHandler frmOp.Imprime, AddressOf PublicaRelatorio
            frmOp.ShowDialog()
        End Using
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click

        Using frmOp As New JOpcaoImpressaoRelatorioPAA2019
            frmOp.Populate(_plano.AnoLetivo)
            AddHandler frmOp.Imprime, AddressOf ImprimeRelatorio
            frmOp.ShowDialog()
        End Using

    End Sub

    Private Sub ImprimeRelatorio(op As TipoDadosRelatorioPAA, tipoDoc As ImpressoesHelper.TipoDoc, comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, p As Periodo)
        Dim ext = If(tipoDoc = ImpressoesHelper.TipoDoc.Word, ".docx", ".pdf")
        SendFile(New GeneratePAA().Build(_plano.AnoLetivo, tipoDoc, op, comTextos, organizacao, p), "PAA_" & _plano.AnoLetivo & ext, tipoDoc)
    End Sub

    Private Sub PublicaRelatorio(op As TipoDadosRelatorioPAA, tipoDoc As ImpressoesHelper.TipoDoc, comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, p As Periodo)
        Dim byteFile = New GeneratePAA().Build(_plano.AnoLetivo, tipoDoc, op, comTextos, organizacao, p)
        Dim ext = If(tipoDoc = ImpressoesHelper.TipoDoc.Word, ".docx", ".pdf")
        Dim anexo As New AnexoPlano
        anexo.rFicheiro = New Ficheiro() With {.ID = 0, .Descricao = "", .Nome = "PAA_" & Now.Year & Now.Month & Now.Day & Now.Hour & Now.Minute & ext, .Conteudo = byteFile}
        anexo.rPublicacao = New PublicacaoAnexo() With {.Id = 0, .IdAnexo = 0, .Publicar = False}
        PlanoAnualService.SaveAnexoPlano(anexo, _plano.Id)

        MyMsg.W("O ficheiro foi criado e encontra-se disponível na lista de anexos ao plano (neste menu, botão clipe), para poder definir-se uma descrição para o mesmo e, se for caso, publicá-lo.")

    End Sub

    Private Sub JRedacaoPAA_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If changesToSave Then
            e.Cancel = True
            MyMsg.YN("Deseja sair sem guardar as alterações feitas?", AddressOf SaiDaJanela)
        End If
    End Sub

    Private Sub SaiDaJanela()
        changesToSave = False
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub txtNomeArea_TextChanged(sender As Object, e As EventArgs) Handles txtNomeArea.TextChanged
        changesToSave = True
    End Sub

    Private Sub txtTexto_TextChanged(sender As Object, e As EventArgs) Handles txtTexto.TextChanged
        changesToSave = True
    End Sub

    Private Sub btConfigCol_Click(sender As Object, e As EventArgs) Handles btConfigCol.Click
        Using frmColumns As New JReconfigColumns
            frmColumns.Populate(_plano.EquivalenciasPAA)
            AddHandler frmColumns.EquivalenciasEscolhidas, AddressOf GuardaEquivalencias
            frmColumns.ShowDialog()
        End Using
    End Sub

    Private Sub GuardaEquivalencias(d As Dictionary(Of String, String))
        _plano.EquivalenciasPAA = d
        PlanoAnualService.Save(_plano)
    End Sub

    Private Sub btComentar_Click(sender As Object, e As EventArgs) Handles btComentar.Click
        Using ft As New JConfigTextosImpressao2019
            ft.Populate(TipoTextos.EstatisticaValores, _plano.AnoLetivo)
            ft.ShowDialog()
        End Using
    End Sub

End Class
