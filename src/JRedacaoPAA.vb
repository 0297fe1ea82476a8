' Lets the user write the free-text sections of an annual plan, save the plan, and produce its
' report as a download or as an attachment. Populate loads the plan and fills the section combo.
' Each section switch copies the text boxes back into the current TextoPlano and loads the next
' one, and Guardar copies and saves. The changesToSave flag is set by typing, restored across
' section switches, cleared by saving, and checked when the form closes. Both report buttons open
' the same options dialog and differ only in which handler receives its Imprime event.
Imports System.Data
Imports InovarMais.Core.Web
Imports InovarMais.Core.Extensions
Imports BaseDadosServices.Autenticacao
Imports PAAServices.PlanosAnuais
Imports PAAServices.Impressao
Public Class JRedacaoPAA
    Inherits FormBase
    ''' <summary>
    ''' Only Guardar and a confirmed exit clear this flag; while it is true, FormClosing stops the
    ''' form from closing.
    ''' </summary>
    Private changesToSave As Boolean
    Private _plano As PlanoAnual
    ''' <summary>
    ''' The TextoPlano bound to the two text boxes, or Nothing while the placeholder is selected;
    ''' edits stay in the boxes until they are copied back into it.
    ''' </summary>
    Private _textObject As TextoPlano

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Call this before anything else, because every handler reads _plano.
    ''' </summary>
    Public Sub Populate(idPlano As Integer)
        _plano = PAAServices.PlanosAnuais.PlanoAnualService.Get(idPlano)
        PreencheSeccao()
    End Sub
    Private Sub PreencheSeccao()
        ' The handler is detached so that setting the data source does not run the selection logic
        ' while the list is still being built.
        RemoveHandler cmbSeccao.SelectedValueChanged, AddressOf cmbSeccao_SelectedValueChanged
        Dim dt = New DataTable
        dt.SetStructure
        ' Key 0 is a placeholder: the selection handler treats any value below 1 as no section and
        ' disables both boxes.
        dt.Rows.Add(0, "<Textos>")
        dt.Rows.Add(TipoTexto.txt1, TipoTexto.txt1.GetDescription)
        dt.Rows.Add(TipoTexto.txt2, TipoTexto.txt2.GetDescription)
        dt.Rows.Add(TipoTexto.txt3, TipoTexto.txt3.GetDescription)
        dt.Rows.Add(TipoTexto.txt4, TipoTexto.txt4.GetDescription)
        dt.Rows.Add(TipoTexto.txt5, TipoTexto.txt5.GetDescription)
        ' SelectedValue is therefore the TipoTexto key, which is compared with IdTipoTexto.
        cmbSeccao.SetDataSource(dt, "Key", "Value")
        AddHandler cmbSeccao.SelectedValueChanged, AddressOf cmbSeccao_SelectedValueChanged
    End Sub

    Private Sub cmbSeccao_SelectedValueChanged(sender As Object, e As EventArgs)
        ' The flag is captured first because clearing or loading the boxes below raises
        ' TextChanged.
        Dim pendentes As Boolean = changesToSave
        ' The previous section's edits are kept in memory only; nothing is persisted until a save.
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
            Return
        End If
        ' A section with no stored text gets a new empty TextoPlano added to the plan. For
        ' example, choosing txt3 on a plan holding only txt1 adds an entry with IdTipoTexto txt3,
        ' which the next save persists.
        _textObject = _plano.TextosPAA.Find(Function(x) x.IdTipoTexto = cmbSeccao.SelectedValue)
        If _textObject Is Nothing Then
            _textObject = New TextoPlano
            _textObject.IdTipoTexto = cmbSeccao.SelectedValue
            _plano.TextosPAA.Add(_textObject)
        End If
        ' Assigning Text raises the TextChanged handlers, which set changesToSave, so the flag is
        ' put back to what it was before the switch.
        txtNomeArea.Text = _textObject.TituloText
        txtTexto.Text = _textObject.TextoText
        changesToSave = pendentes
        txtNomeArea.Enabled = True
        txtTexto.Enabled = True
    End Sub
    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        ' Edits are pushed into _textObject only on a section switch, so the visible section is
        ' copied here before saving.
        If _textObject IsNot Nothing Then
            _textObject.TituloText = txtNomeArea.Text
            _textObject.TextoText = txtTexto.Text
        End If
        changesToSave = False
        PAAServices.PlanosAnuais.PlanoAnualService.Save(_plano)
    End Sub

    ''' <summary>
    ''' Publishing stores the built file as a plan attachment, whereas printing sends it straight to
    ''' the user.
    ''' </summary>
    Private Sub btCriarPlano_Click(sender As Object, e As EventArgs) Handles btCriarPlano.Click
        Dim frm = New JOpcaoImpressaoRelatorioPAA()
        AddHandler frm.Imprime, AddressOf PublicaRelatorio
        frm.ShowDialog()
    End Sub

    Private Sub btImprimir_Click(sender As Object, e As EventArgs) Handles btImprimir.Click
        Dim frm = New JOpcaoImpressaoRelatorioPAA()
        AddHandler frm.Imprime, AddressOf ImprimeRelatorio
        frm.ShowDialog()
    End Sub

    Private Sub ImprimeRelatorio(op As TipoDadosRelatorioPAA, tipoDoc As ImpressoesHelper.TipoDoc,
                                 comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, p As Periodo)
        Dim dadosBytes As Byte()
        ' A pdf choice gives .pdf, and any other TipoDoc gives .docx.
        Dim extensao = If(tipoDoc = ImpressoesHelper.TipoDoc.pdf, ".pdf", ".docx")
        dadosBytes = New GeneratePAA().Build(_plano.AnoLetivo, tipoDoc, op, comTextos, organizacao, p)
        SendFile(dadosBytes, $"PAA_{_plano.AnoLetivo}{extensao}", tipoDoc)
    End Sub

    Private Sub PublicaRelatorio(op As TipoDadosRelatorioPAA, tipoDoc As ImpressoesHelper.TipoDoc,
                                 comTextos As Boolean, organizacao As OrganizacaoRelatorioPAA, p As Periodo)
        Dim ficheiroBytes = New GeneratePAA().Build(_plano.AnoLetivo, tipoDoc, op, comTextos, organizacao, p)
        Dim extensao = If(tipoDoc = ImpressoesHelper.TipoDoc.pdf, ".pdf", ".docx")
        ' Zero ids and Publicar False make this a new, unpublished attachment; the message tells
        ' the user to describe and publish it from the attachment list.
        Dim anexo = New AnexoPlano With {
            .rFicheiro = New PAAServices.Ficheiros.Ficheiro With {
                .ID = 0,
                .Descricao = "",
                .Nome = $"PAA_{Now.Year}{Now.Month}{Now.Day}{Now.Hour}{Now.Minute}{extensao}",
                .Conteudo = ficheiroBytes
            },
            .rPublicacao = New PublicacaoAnexo With {
                .Id = 0,
                .IdAnexo = 0,
                .Publicar = False
            }
        }
        PAAServices.PlanosAnuais.PlanoAnualService.SaveAnexoPlano(anexo, _plano.Id)
        MyMsg.W($"O ficheiro foi criado e encontra-se disponível na lista de anexos ao plano (neste menu, botão clipe), para poder definir-se uma descrição para o mesmo e, se for caso, publicá-lo.")
    End Sub

    ''' <summary>
    ''' The close is cancelled, and SaiDaJanela is passed as the callback for the confirmation
    ''' question.
    ''' </summary>
    Private Sub JRedacaoPAA_FormClosing(sender As Object, e As Gizmox.WebGUI.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If changesToSave Then
            e.Cancel = True
            MyMsg.YN("Deseja sair sem guardar as alterações feitas?", AddressOf SaiDaJanela)
        End If
    End Sub
    Private Sub SaiDaJanela()
        ' The flag is cleared first so the FormClosing handler lets this second close through
        ' instead of asking again.
        changesToSave = False
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' This also fires when code assigns Text, which is why the selection handler restores the
    ''' flag.
    ''' </summary>
    Private Sub txtNomeArea_TextChanged(sender As Object, e As EventArgs) Handles txtNomeArea.TextChanged
        changesToSave = True
    End Sub

    Private Sub txtTexto_TextChanged(sender As Object, e As EventArgs) Handles txtTexto.TextChanged
        changesToSave = True
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btConfigCol_Click(sender As Object, e As EventArgs) Handles btConfigCol.Click
        Dim frm = New JReconfigColumns
        frm.Populate(_plano.EquivalenciasPAA)
        AddHandler frm.EquivalenciasEscolhidas, AddressOf GuardaEquivalencias
        frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Saves the whole plan, including any section texts already copied into it, but leaves
    ''' changesToSave unchanged.
    ''' </summary>
    Private Sub GuardaEquivalencias(d As Dictionary(Of String, String))
        _plano.EquivalenciasPAA = d
        PAAServices.PlanosAnuais.PlanoAnualService.Save(_plano)
    End Sub

    Private Sub btComentar_Click(sender As Object, e As EventArgs) Handles btComentar.Click
        ' The Using block disposes the comment dialog once it closes.
        Using frm = New JConfigTextosImpressao2019()
            frm.Populate(TipoTextos.ComentarioEstatistica, _plano.AnoLetivo)
            frm.ShowDialog()
        End Using
    End Sub
End Class
