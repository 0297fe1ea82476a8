' Lets the user edit an annual plan's evaluation texts one section at a time, and produce the
' plan's evaluation report. Populate loads the plan and fills the section list. Switching sections
' copies the text boxes back into the current TextoPlano before the next one is shown, so edits
' live in _plano until Guardar saves the whole plan. The changesToSave flag is set by typing and
' stops the form from closing until the user answers a prompt. Print and publish both open an
' options dialog chosen by school year; its Imprime event either downloads the generated file or
' stores it as a plan attachment.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarMais.Core.Shared
Imports PAAServices
Imports PAAServices.Impressao
Imports InovarMais.Core.Extensions
Imports PAAServices.PlanosAnuais
Imports PAAServices.Ficheiros
Public Class JRedacaoAvaliacaoPAA
    Inherits FormBase

    ''' <summary>
    ''' Must run before any other handler, since they all read _plano.
    ''' </summary>
    Public Sub Populate(ByVal idPlano As Integer)
        _plano = PlanoAnualService.Get(idPlano)
        PreencheSeccao()
    End Sub

    Private Sub PreencheSeccao()
        ' The handler is detached while the data source is assigned, so binding cannot run a
        ' section change before the list is complete.
        RemoveHandler cmbSeccao.SelectedValueChanged, AddressOf cmbSeccao_SelectedValueChanged
        Dim tabela As New DataTable
        tabela.SetStructure
        ' Key 0 is the placeholder entry; the handler treats any value below 1 as no section and
        ' disables both text boxes.
        tabela.Rows.Add(0, "<Textos>")
        tabela.Rows.Add(TipoTexto.Avaliacao, TipoTexto.Avaliacao.GetDescription())
        tabela.Rows.Add(TipoTexto.AvaliacaoGlobal, TipoTexto.AvaliacaoGlobal.GetDescription())

        cmbSeccao.SetDataSource(tabela, "Key", "Value")
        AddHandler cmbSeccao.SelectedValueChanged, AddressOf cmbSeccao_SelectedValueChanged
    End Sub

    Private _plano As PlanoAnual
    Private _textObject As TextoPlano
    ''' <summary>
    ''' _textObject is the section currently shown; the pending flag is captured first because
    ''' loading text below raises TextChanged.
    ''' </summary>
    Private Sub cmbSeccao_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pendentes As Boolean = changesToSave
        ' The outgoing section's edits are kept in memory here; they reach storage only through a
        ' later Save.
        If _textObject IsNot Nothing Then
            _textObject.TituloText = txtNomeArea.Text
            _textObject.TextoText = txtTexto.Text
        End If

        If cmbSeccao.SelectedValue < 1 Then
            ' Assigning Text here and below can raise TextChanged, which sets changesToSave, so the
            ' flag is put back after the End If.
            txtNomeArea.Text = ""
            txtTexto.Text = ""
            txtNomeArea.Enabled = False
            txtTexto.Enabled = False
            _textObject = Nothing
        Else
            ' If the plan has no text of this type yet, a new TextoPlano is added to its list, so
            ' a later Save includes it.
            _textObject = _plano.TextosAvaliacaoPAA.Find(Function(x) x.IdTipoTexto = cmbSeccao.SelectedValue)
            If _textObject Is Nothing Then
                _textObject = New TextoPlano()
                _textObject.IdTipoTexto = CInt(cmbSeccao.SelectedValue)
                _plano.TextosAvaliacaoPAA.Add(_textObject)
            End If
            txtNomeArea.Text = _textObject.TituloText()
            txtTexto.Text = _textObject.TextoText
            txtNomeArea.Enabled = True
            txtTexto.Enabled = True
        End If
        changesToSave = pendentes
    End Sub

    ''' <summary>
    ''' The boxes are copied in here too, because otherwise only a section switch writes them into
    ''' _textObject; every section of the plan is then saved together.
    ''' </summary>
    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        If _textObject IsNot Nothing Then
            _textObject.TituloText = txtNomeArea.Text
            _textObject.TextoText = txtTexto.Text
        End If
        changesToSave = False
        PlanoAnualService.Save(_plano)
    End Sub

    Private Sub btCriarPlano_Click(sender As Object, e As EventArgs) Handles btCriarPlano.Click
        ' The year picks the options dialog: 2018 gets JOpcaoImpressaoAvaliacaoPAA without a year,
        ' while 2019 gets the 2019 dialog populated with 2019; either way Imprime leads to
        ' PublicaRelatorio.
        If _plano.AnoLetivo < 2019 Then
            Using frm As New JOpcaoImpressaoAvaliacaoPAA
                AddHandler frm.Imprime, AddressOf PublicaRelatorio
                frm.ShowDialog()
            End Using
        Else
            Using frm As New JOpcaoImpressaoAvaliacaoPAA2019
                frm.Populate(_plano.AnoLetivo)
                AddHandler frm.Imprime, AddressOf PublicaRelatorio
                frm.ShowDialog()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Same year rule as btCriarPlano_Click, but the chosen options go to ImprimeRelatorio.
    ''' </summary>
    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        If _plano.AnoLetivo < 2019 Then
            Using frm As New JOpcaoImpressaoAvaliacaoPAA
                AddHandler frm.Imprime, AddressOf ImprimeRelatorio
                frm.ShowDialog()
            End Using
        Else
            Using frm As New JOpcaoImpressaoAvaliacaoPAA2019
                frm.Populate(_plano.AnoLetivo)
                AddHandler frm.Imprime, AddressOf ImprimeRelatorio
                frm.ShowDialog()
            End Using
        End If

    End Sub

    ''' <summary>
    ''' PDF is sent with Force and any other type with ForceSave; for year 2020 as PDF the name is
    ''' PAA_Avaliacao_2020.pdf.
    ''' </summary>
    Private Sub ImprimeRelatorio(tipoDoc As ImpressoesHelper.TipoDoc, p As Periodo, incluirAtividades As Boolean)
        Dim bytes() As Byte = (New GeneratePAAAvaliacaoDoPlano).Build(_plano.AnoLetivo, tipoDoc, p, incluirAtividades)
        Dim ext = If(tipoDoc = ImpressoesHelper.TipoDoc.PDF, ".pdf", ".docx")
        Dim dct = DownloadContentType.Force
        If tipoDoc <> PAAServices.Impressao.ImpressoesHelper.TipoDoc.PDF Then
            dct = DownloadContentType.ForceSave
        End If

        SendFile(bytes, "PAA_Avaliacao_" & CStr(_plano.AnoLetivo) & ext, dct)
    End Sub

    ''' <summary>
    ''' Builds the same document as ImprimeRelatorio but stores it as an unpublished plan
    ''' attachment; the message tells the user to describe and publish it from the attachment list.
    ''' </summary>
    Private Sub PublicaRelatorio(tipoDoc As ImpressoesHelper.TipoDoc, p As Periodo, incluirAtividades As Boolean)
        Dim bytes() As Byte = (New GeneratePAAAvaliacaoDoPlano).Build(_plano.AnoLetivo, tipoDoc, p, incluirAtividades)
        Dim ext = If(tipoDoc = ImpressoesHelper.TipoDoc.PDF, ".pdf", ".docx")

        Dim anexo As New AnexoPlano
        With anexo
            ' The name joins year, month, day, hour and minute without padding, then the
            ' extension.
            .rFicheiro = New Ficheiro() With {
                .ID = 0,
                .Descricao = "",
                .Nome = "PAA_Avaliacao_" & CStr(Now.Year()) & CStr(Now.Month()) & CStr(Now.Day()) & CStr(Now.Hour()) & CStr(Now.Minute()) & ext,
                .Conteudo = bytes
            }
            .rPublicacao = New PublicacaoAnexo With {
                .Id = 0,
                .IdAnexo = 0,
                .Publicar = False
            }
        End With
        PlanoAnualService.SaveAnexoPlano(anexo, _plano.Id)
        MyMsg.W("O ficheiro foi criado e encontra-se disponível na lista de anexos ao plano (neste menu, botão clipe), para poder definir-se uma descrição para o mesmo e, se for caso, publicá-lo.")
    End Sub

    Private changesToSave As Boolean

    ''' <summary>
    ''' With unsaved edits the close is cancelled; SaiDaJanela clears the flag before closing, so
    ''' the second close passes this check.
    ''' </summary>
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

    ''' <summary>
    ''' Any edit in either box, including programmatic ones, marks the form as pending.
    ''' </summary>
    Private Sub txtNomeArea_TextChanged(sender As Object, e As EventArgs) Handles txtNomeArea.TextChanged
        changesToSave = True
    End Sub

    Private Sub txtTexto_TextChanged(sender As Object, e As EventArgs) Handles txtTexto.TextChanged
        changesToSave = True
    End Sub

    ''' <summary>
    ''' The dialog starts from the plan's current equivalences; the chosen set comes back through
    ''' GuardaEquivalencias.
    ''' </summary>
    Private Sub btConfigCol_Click(sender As Object, e As EventArgs)
        Dim frm As New JReconfigColumns
        frm.Populate(_plano.EquivalenciasPAA)
        AddHandler frm.EquivalenciasEscolhidas, AddressOf GuardaEquivalencias
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saving the whole plan also persists any section text already written into its TextoPlano
    ''' objects.
    ''' </summary>
    Private Sub GuardaEquivalencias(d As Dictionary(Of String, String))
        _plano.EquivalenciasPAA = d
        PlanoAnualService.Save(_plano)
    End Sub

    ''' <summary>
    ''' Opens the text settings for evaluation charts of the plan's school year.
    ''' </summary>
    Private Sub btComentar_Click(sender As Object, e As EventArgs) Handles btComentar.Click
        If _plano.AnoLetivo < 2019 Then
            Using frm As New JConfigTextosImpressao2019
                frm.Populate(Impressao.TipoTextos.GraficosAvaliacao, _plano.AnoLetivo)
                frm.ShowDialog()
            End Using
        Else
            Using frm As New JConfigTextosImpressao2019
                frm.Populate(Impressao.TipoTextos.GraficosAvaliacao, _plano.AnoLetivo)
                frm.ShowDialog()
            End Using
        End If
    End Sub
End Class
