' Keeps a list of date entries for one question, each shown as a DataCtrl inside flowDatas, and
' reports them back as a PerguntaComRespostas. PopulateForm must run first: it stores the question
' in p, which Reposta reads. Entries come from PopulateForm, from the multi-date picker or from
' the single-date fields. After each add or remove, EscolheuOpcao is raised with the first ten
' characters of every entry still listed.
Imports InovarMais.Core.Extensions
Imports PAAServices.Questionarios

Public Class DataListToRecover
    Inherits InovarMais.Core.Web.UserControlBase

    Public Event EscolheuOpcao(lDatas As List(Of String))
    ''' <summary>
    ''' Set to False while PopulateForm builds the list and to True once every saved entry has been
    ''' added.
    ''' </summary>
    Dim filled As Boolean = False
    Dim p As Pergunta
    Public Event SelecionouCoisa(l As List(Of PerguntaComRespostas.Resposta))
    Public Valor As New List(Of PerguntaComRespostas.Resposta)


    ''' <summary>
    ''' Each saved answer is moved forward by one year and written back into the same Resposta
    ''' objects, so the caller's list is changed too. The caller's answer ID is kept in the
    ''' control's Tag.
    ''' </summary>
    Public Sub PopulateForm(p As Pergunta, valor As List(Of PerguntaComRespostas.Resposta))
        filled = False
        Me.p = p
        Me.Valor = valor
        lblLegenda.Text = p.Texto
        mskInicio.Text = "00:00"
        mskTermo.Text = "23:59"

        For Each o In valor
            Dim ctrl As New DataCtrl With {.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
            ctrl.Tag = o.ID
            ' The first ten characters are taken as the date and everything after them as the
            ' suffix, so ValorText shorter than ten characters makes Substring throw.
            Dim getDatums As String = o.ValorText.Substring(0, 10)
            Dim getComplemento = o.ValorText.Replace(getDatums, "")
            Dim nDatum As Date = CDate(getDatums)
            nDatum = nDatum.AddYears(1)

            Dim dow As DayOfWeek = nDatum.DayOfWeek
            o.ValorText = nDatum.To_ddmmyyyy_ZeroPadded + getComplemento
            ctrl.Populate(o.ValorText)
            ' Dates falling on a Saturday or Sunday after the shift are marked red.
            If dow = DayOfWeek.Sunday Or dow = DayOfWeek.Saturday Then
                ctrl.SetRed()
            End If
            AddHandler ctrl.RemoveData, AddressOf RemoveControl
            flowDatas.Controls.Add(ctrl)
            ' Saved entries can only be edited when the question has an empty IDAssociacao.
            ctrl.Enabled = p.IDAssociacao = ""
        Next
        filled = True

    End Sub

    ''' <summary>
    ''' Rebuilt from the controls currently in flowDatas, in display order, so it always matches
    ''' what is on screen.
    ''' </summary>
    Public Function Reposta() As PerguntaComRespostas
        Dim l As List(Of PerguntaComRespostas.Resposta) = New List(Of PerguntaComRespostas.Resposta)
        For Each v In flowDatas.Controls
            Dim c As DataCtrl = TryCast(v, DataCtrl)
            If c IsNot Nothing Then
                l.Add(c.GetAnswers())
            End If
        Next
        Return New PerguntaComRespostas With {.Pergunta = p.ID, .Respostas = l}
    End Function


    ''' <summary>
    ''' Finds the control whose answer text equals data exactly; if more than one matches, the last
    ''' one is removed.
    ''' </summary>
    Private Sub RemoveControl(data As String)
        Dim remover As DataCtrl = Nothing
        For Each v In flowDatas.Controls
            Dim c As DataCtrl = TryCast(v, DataCtrl)
            If c IsNot Nothing AndAlso c.GetAnswers().ValorText = data Then
                remover = c
            End If
        Next
        flowDatas.Controls.Remove(remover)
        RaiseEvent EscolheuOpcao((From x In Reposta().Respostas Select x.ValorText.Substring(0, 10)).ToList())
    End Sub

    Private Sub btOpenPicker_Click(sender As Object, e As EventArgs) Handles btOpenPicker.Click
        Dim mdp As New MultiDataPicker
        AddHandler mdp.DatasEscolhidas, AddressOf RecebeDatas
        mdp.ShowDialog()
    End Sub

    Private Sub RecebeDatas(lDatas As List(Of String))
        For Each d In lDatas
            ' Reposta is rebuilt on every pass, so a date repeated in lDatas is added only once.
            ' New controls get an empty Tag because they have no answer ID.
            If Reposta.Respostas.Find(Function(x) x.ValorText = d) Is Nothing Then
                Dim ctrl As New DataCtrl With {.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
                ctrl.Tag = ""
                ctrl.Populate(d)
                AddHandler ctrl.RemoveData, AddressOf RemoveControl
                flowDatas.Controls.Add(ctrl)
            End If
        Next
        RaiseEvent EscolheuOpcao((From x In Reposta().Respostas Select x.ValorText.Substring(0, 10)).ToList())
    End Sub

    Private Sub btAddData_Click(sender As Object, e As EventArgs) Handles btAddData.Click
        Dim exist As IEnumerable(Of String) = (From x In Reposta().Respostas Select x.ValorText).Distinct
        If Not IsDate(mskData.Text) Then
            MyMsg.W("Data inválida.")
            Exit Sub
        End If
        If Not Utils.VerificaDataNoAnoLetivo(CDate(mskData.Text), UserSession.Get.AnoLetivo) Then
            MyMsg.W("A data está fora do alcance do ano letivo.")
            Exit Sub
        End If
        If Not Utils.EHora(mskInicio.Text) Then
            MyMsg.W("Hora de inicio inválida.")
            mskInicio.Text = "00:00"
            Exit Sub
        End If
        If Not Utils.EHora(mskTermo.Text) Then
            MyMsg.W("Hora de termo inválida.")
            mskTermo.Text = "23:59"
            Exit Sub
        End If
        ' Builds the same text that AddSingleDate adds, with spaces in the masked times turned
        ' into zeros, so an entry with the same date and times is caught. The checks run in order
        ' and stop at the first one that fails.
        If exist.Contains(CDate(mskData.Text).To_ddmmyyyy_ZeroPadded & " das " & mskInicio.Text.Replace(" ", "0") & " às " & mskTermo.Text.Replace(" ", "0")) Then
            MyMsg.W("Data já existente na listagem.")
            Exit Sub
        End If
        Dim lAtividades = PAAServices.Atividades.AtividadeService.GetDayActivities(CDate(mskData.Text))
        ' When the day already has activities, the entry is added only if the warning dialog
        ' raises Adiciona.
        If lAtividades.Count = 0 Then
            AddSingleDate()
        Else
            Dim jw As New JWarningProposta
            jw.Populate(lAtividades)
            AddHandler jw.Adiciona, AddressOf AddSingleDate
            jw.ShowDialog()
        End If

    End Sub

    Private Sub AddSingleDate()
        Dim ctrl As New DataCtrl With {.Margin = New Gizmox.WebGUI.Forms.Padding(5, 0, 0, 0)}
        ' Reads the input fields again at the moment it runs, so it uses whatever they hold when
        ' the warning dialog confirms.
        ctrl.Populate(CDate(mskData.Text).To_ddmmyyyy_ZeroPadded & " das " & mskInicio.Text.Replace(" ", "0") & " às " & mskTermo.Text.Replace(" ", "0"))
        AddHandler ctrl.RemoveData, AddressOf RemoveControl
        flowDatas.Controls.Add(ctrl)
        RaiseEvent EscolheuOpcao((From x In Reposta().Respostas Select x.ValorText.Substring(0, 10)).ToList())
    End Sub

End Class
