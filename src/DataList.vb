' Implements a questionnaire question whose answer is a list of dated entries, each shown as a
' DataCtrl inside flowDatas. PopulateForm loads stored answers, and the user adds entries one at a
' time through btAddData or in bulk through MultiDataPicker. Reposta rebuilds the answer list from
' the DataCtrl children each time it is called, and the duplicate checks and the EscolheuOpcao
' event read from it. Removal starts from a DataCtrl's RemoveData event and goes through
' RemoveControl. PopulateForm must run first, because most members dereference p.
Imports Gizmox.WebGUI.Forms
Imports System.Drawing
Imports PAAServices
Imports InovarMais.Core
Imports InovarMais.Core.Extensions


Public Class DataList
    Inherits InovarMais.Core.Web.UserControlBase
    Implements EuSouUmaPergunta
    ''' <summary>
    ''' Raised after every add or remove with the first ten characters of each current entry's text;
    ''' Substring throws if any entry's text is shorter than ten characters.
    ''' </summary>
    Public Event EscolheuOpcao(ByVal lDatas As List(Of String))
    Public Event SelecionouCoisa(ByVal l As List(Of Questionarios.PerguntaComRespostas.Resposta))
    Dim filled As Boolean = False
    Dim p As Questionarios.Pergunta
    ''' <summary>
    ''' PopulateForm replaces this with the caller's own list object.
    ''' </summary>
    Public Valor As New List(Of Questionarios.PerguntaComRespostas.Resposta)

    ''' <summary>
    ''' Label height grows 14 pixels per extra wrapped line, so three lines add 28. Nothing is
    ''' cleared first, so a second call adds the height and the DataCtrls again.
    ''' </summary>
    Public Sub PopulateForm(p As Questionarios.Pergunta, valor As List(Of Questionarios.PerguntaComRespostas.Resposta))
        filled = False

        Me.p = p
        Me.Valor = valor
        lblLegenda.Text = p.Texto
        If p.RespostaObrigatoria Then lblLegenda.Text += " *"
        Dim linhas As Integer = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If linhas > 1 Then
            Me.Height += 14 * (linhas - 1)

        End If

        Me.mskInicio.Text = "00:00"
        Me.mskTermo.Text = "23:59"

        Me.btTooltip.Visible = False
        If p.ToolTip <> "" Then
            Me.btTooltip.Visible = True
            Me.btTooltip.CustomTemplate = "pnlHelp"
            Me.ExtendedToolTip1.SetToolTip(Me.lblLegenda, p.ToolTip)
            Me.ExtendedToolTip1.SetToolTip(Me.btTooltip, p.ToolTip)
            Me.btTooltip.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 5, 0)
        Else
            ' Without the help button, the label takes over its 15 pixels.
            Me.lblLegenda.Width += 15
        End If

        ' For an associated question, the controls flowDatas already holds are hidden before the
        ' stored answers are appended.
        If Not String.IsNullOrEmpty(p.IDAssociacao) Then
            For Each c As Control In Me.flowDatas.Controls
                c.Visible = False
            Next
        End If
        For Each r As PAAServices.Questionarios.PerguntaComRespostas.Resposta In valor
            Dim d As New DataCtrl With {.Margin = New Global.Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
            ' The answer ID is kept in Tag; entries added later get "" (RecebeDatas) or no Tag at
            ' all (AddSingleDate).
            d.Tag = r.ID
            d.Populate(r.ValorText)
            AddHandler d.RemoveData, AddressOf RemoveControl
            Me.flowDatas.Controls.Add(d)
            ' VB string equality treats Nothing as "", so the entry stays editable when
            ' IDAssociacao is Nothing or empty and is read-only otherwise.
            d.Enabled = p.IDAssociacao = ""
        Next

        filled = True
    End Sub
    ''' <summary>
    ''' Uses 25 pixels per extra line instead of 14 and reads p.IDAssociacao, so p must already be
    ''' set by PopulateForm.
    ''' </summary>
    Private Sub PopulateGlobal(ByVal legenda As String, ByVal obrigatoria As Boolean, ByVal tooltip As String)
        filled = False
        Me.Valor = Valor
        lblLegenda.Text = legenda
        If obrigatoria Then lblLegenda.Text += " *"
        mskInicio.Text = "00:00"
        mskTermo.Text = "23:59"
        Dim linhas As Integer = Utils.BuildNumLinhas(lblLegenda.Text, lblLegenda.Font, Me.Width - 50)
        If linhas > 1 Then

            Me.Height += 25 * (linhas - 1)

        End If

        Me.btTooltip.Visible = False
        If tooltip <> "" Then
            Me.btTooltip.Visible = True
            Me.btTooltip.CustomTemplate = "pnlHelp"
            Me.ExtendedToolTip1.SetToolTip(Me.lblLegenda, tooltip)
            Me.ExtendedToolTip1.SetToolTip(Me.btTooltip, tooltip)
            Me.btTooltip.Margin = New Gizmox.WebGUI.Forms.Padding(0, 5, 5, 0)
            Me.lblLegenda.Margin = New Gizmox.WebGUI.Forms.Padding(5, 5, 0, 0)
        Else
            Me.lblLegenda.Width += 15
            Me.lblLegenda.Margin = New Gizmox.WebGUI.Forms.Padding(5, 5, 5, 0)
        End If
        For Each r As PAAServices.Questionarios.PerguntaComRespostas.Resposta In Valor
            Dim d As New DataCtrl With {.Margin = New Global.Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
            d.Tag = r.ID
            d.Populate(r.ValorText)
            AddHandler d.RemoveData, AddressOf RemoveControl
            Me.flowDatas.Controls.Add(d)

            d.Enabled = p.IDAssociacao = ""

        Next

        filled = True
    End Sub

    ''' <summary>
    ''' A hidden control returns an empty list, so an invisible question is submitted unanswered.
    ''' Otherwise there is one Resposta per DataCtrl, in display order.
    ''' </summary>
    Public Function Reposta() As Questionarios.PerguntaComRespostas Implements EuSouUmaPergunta.Reposta
        Dim resps As New List(Of Questionarios.PerguntaComRespostas.Resposta)
        If Not Me.Visible Then
            Return New Questionarios.PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = resps}
        End If

        For Each ctrl In Me.flowDatas.Controls
            If TypeOf ctrl Is DataCtrl Then
                Dim item As DataCtrl = ctrl
                resps.Add(item.GetAnswers)
            End If
        Next




        Return New Questionarios.PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = resps}
    End Function

    ''' <summary>
    ''' Counts DataCtrl children whether or not they are visible; only a mandatory question with
    ''' zero entries is invalid.
    ''' </summary>
    Public Function RespostaInvalida() As Boolean Implements EuSouUmaPergunta.RespostaInvalida
        Dim count As Integer = 0
        For Each ctrl In Me.flowDatas.Controls
            If TypeOf ctrl Is DataCtrl Then
                count += 1
            End If
        Next

        Return (p.RespostaObrigatoria AndAlso count = 0)

    End Function
    ''' <summary>
    ''' Matches by exact text, and the last match wins, so with duplicate texts only one control is
    ''' removed.
    ''' </summary>
    Private Sub RemoveControl(data As String)
        Dim d As DataCtrl = Nothing
        For Each ctrl In Me.flowDatas.Controls
            If TypeOf ctrl Is DataCtrl Then
                Dim item As DataCtrl = ctrl
                If item.GetAnswers.ValorText = data Then
                    d = item
                End If
            End If
        Next
        Me.flowDatas.Controls.Remove(d)
        RaiseEvent EscolheuOpcao(Reposta().Respostas.Select(Function(x) x.ValorText.Substring(0, 10)).ToList)
    End Sub

    Public Function Pergunta() As String Implements EuSouUmaPergunta.Pergunta
        Return p.Texto
    End Function

    ''' <summary>
    ''' Same condition as the read-only state set in PopulateForm.
    ''' </summary>
    Public Function SouSoDeLeitura() As Boolean Implements EuSouUmaPergunta.SouSoDeLeitura
        Return p.IDAssociacao IsNot Nothing AndAlso p.IDAssociacao <> ""
    End Function

    Public Function RespostaNula() As Boolean Implements EuSouUmaPergunta.RespostaNula
        Return False
    End Function

    ''' <summary>
    ''' The chosen dates come back through DatasEscolhidas into RecebeDatas.
    ''' </summary>
    Private Sub btOpenPicker_Click(sender As Object, e As EventArgs) Handles btOpenPicker.Click
        Dim mdp As New MultiDataPicker
        AddHandler mdp.DatasEscolhidas, AddressOf RecebeDatas
        mdp.ShowDialog()
    End Sub

    Private Sub RecebeDatas(ByVal lDatas As List(Of String))
        For Each data As String In lDatas
            ' Reposta is rebuilt on every iteration, so a date repeated within lDatas is also
            ' skipped after its first copy is added.
            If Reposta().Respostas.Find(Function(x) x.ValorText = data) Is Nothing Then
                Dim d As New DataCtrl With {.Margin = New Global.Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
                d.Tag = ""
                d.Populate(data)
                AddHandler d.RemoveData, AddressOf RemoveControl
                Me.flowDatas.Controls.Add(d)
            End If
        Next

        ' Raised even when every date was already present and nothing was added.
        RaiseEvent EscolheuOpcao(Reposta().Respostas.Select(Function(x) x.ValorText.Substring(0, 10)).ToList)
    End Sub

    ''' <summary>
    ''' The checks run in order, and each failure warns and returns. The existing texts are gathered
    ''' first, before any check.
    ''' </summary>
    Private Sub btAddData_Click(sender As Object, e As EventArgs) Handles btAddData.Click
        Dim existem As IEnumerable(Of String) = Reposta().Respostas.Select(Function(x) x.ValorText).Distinct
        ' Rejects a partly filled mask before IsDate parses it.
        If mskData.Text.Length < 10 Then
            MyMsg.W("Data inválida.")
            Return
        End If

        If Not IsDate(mskData.Text) Then
            MyMsg.W("Data inválida.")
            Return
        End If

        If Not Utils.VerificaDataNoAnoLetivo(CDate(mskData.Text), UserSession.Get.AnoLetivo) Then
            MyMsg.W("A data está fora do alcance do ano letivo.")
            Return
        End If

        If Not Utils.EHora(mskInicio.Text) Then
            MyMsg.W("Hora de inicio inválida.")
            ' An invalid time is reset to its default, so the next attempt starts from a valid
            ' value.
            mskInicio.Text = "00:00"
            Return
        End If

        If Not Utils.EHora(mskTermo.Text) Then
            MyMsg.W("Hora de termo inválida.")
            mskTermo.Text = "23:59"
            Return
        End If

        ' Builds the key exactly as AddSingleDate builds the entry text, so the two must stay in
        ' sync. Mask spaces become zeros, so " 9:30" becomes "09:30".
        If existem.Contains(CDate(mskData.Text).To_ddmmyyyy_ZeroPadded + " das " + mskInicio.Text.Replace(" ", "0") + " às " + mskTermo.Text.Replace(" ", "0")) Then
            MyMsg.W("Data já existente na listagem.")
            Return
        End If

        ' If the day already has activities, the entry is added only when JWarningProposta raises
        ' Adiciona.
        Dim lAct As List(Of Atividades.Atividade) = Atividades.AtividadeService.GetDayActivities(CDate(mskData.Text))

        If lAct.Count = 0 Then
            AddSingleDate()
            Return
        End If
        Dim warning As New JWarningProposta

        warning.Populate(lAct)
        AddHandler warning.Adiciona, AddressOf AddSingleDate

        warning.ShowDialog()

    End Sub

    ''' <summary>
    ''' Rereads the mask fields when it runs rather than when validation ran.
    ''' </summary>
    Private Sub AddSingleDate()
        Dim d As New DataCtrl With {.Margin = New Global.Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
        Dim dat As Date = CDate(mskData.Text)
        d.Populate(dat.To_ddmmyyyy_ZeroPadded + " das " + mskInicio.Text.Replace(" ", "0") + " às " + mskTermo.Text.Replace(" ", "0"))
        AddHandler d.RemoveData, AddressOf RemoveControl
        Me.flowDatas.Controls.Add(d)
        RaiseEvent EscolheuOpcao(Reposta().Respostas.Select(Function(x) x.ValorText.Substring(0, 10)).ToList)
    End Sub

    ''' <summary>
    ''' Collects the DataCtrls into a separate list first, because removing them while enumerating
    ''' flowDatas.Controls would change the collection mid-loop.
    ''' </summary>
    Public Sub SetReadOnlyAndClearAnswers(enableOp As Boolean)
        Dim lRemove As New List(Of Control)

        For Each ctrl In Me.flowDatas.Controls
            If TypeOf ctrl Is DataCtrl Then
                Dim d As DataCtrl = ctrl
                lRemove.Add(d)
            End If
        Next

        For Each c As Control In lRemove
            Me.flowDatas.Controls.Remove(c)
        Next


        Me.Enabled = enableOp
    End Sub
End Class
