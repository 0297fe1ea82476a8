' Collects a list of dates, each with a start and end time, and hands the list to the caller
' through DatasEscolhidas. Choosing a day in the calendar fills the date box. Button1 checks the
' date, the school year, both times and duplicates, then adds the entry at once or, when
' activities already exist that day, only after a JWarningProposta dialog raises Adiciona. Each
' entry is kept both as a string in lDatas and as a DataCtrl in flowDatas, and the same text links
' the two when adding and removing.
Imports InovarMais.Core.Extensions
Imports PAAServices.Atividades


Public Class MultiDataPicker
    Inherits InovarMais.Core.Web.FormBase

    Public Event DatasEscolhidas(ByVal lDatas As List(Of String))

    ''' <summary>
    ''' Each entry is the date text followed by " das ", the start time, " às " and the end time;
    ''' this exact string is also the key that DataCtrl reports back on removal.
    ''' </summary>
    Private lDatas As New List(Of String)

    Private Sub MonthCalendar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthCalendar1.ValueChanged

        mskData.Text = MonthCalendar1.Value.To_ddmmyyyy_ZeroPadded

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Text shorter than ten characters is rejected as incomplete before IsDate parses it.
        If mskData.Text.Length < 10 Then

            MyMsg.W("Data inválida.")

            Exit Sub

        End If

        If Not (IsDate(mskData.Text)) Then

            MyMsg.W("Data inválida.")

            Exit Sub

        End If

        If Not Utils.VerificaDataNoAnoLetivo(CDate(mskData.Text), UserSession.Get.AnoLetivo) Then

            MyMsg.W("A data está fora do alcance do ano letivo.")

            Exit Sub

        End If

        If Not Utils.EHora(mskInicio.Text) Then

            MyMsg.W("Hora de inicio inválida.")

            ' An invalid time is reset to the default and the click ends, so the user must click
            ' again.
            mskInicio.Text = "00:00"

            Exit Sub

        End If

        If Not Utils.EHora(mskTermo.Text) Then

            MyMsg.W("Hora de termo inválida.")

            mskTermo.Text = "23:59"

            Exit Sub

        End If

        ' The key is built exactly as AddSingleDate builds it, with spaces turned into zeros, so "
        ' 9:30" and "09:30" count as the same entry.
        If lDatas.Contains(CDate(mskData.Text).To_ddmmyyyy_ZeroPadded & " das " & mskInicio.Text.Replace(" ", "0") & " às " & mskTermo.Text.Replace(" ", "0")) Then

            MyMsg.W("Data já existente na listagem.")

            Exit Sub

        End If

        Dim lResultados = AtividadeService.GetDayActivities(CDate(mskData.Text))

        If lResultados.Count = 0 Then

            AddSingleDate()

            Exit Sub

        End If

        Dim warning As New JWarningProposta
        warning.Populate(lResultados)
        ' AddSingleDate reads the mask boxes when Adiciona fires, not when the dialog opens.
        AddHandler warning.Adiciona, AddressOf AddSingleDate

        warning.ShowDialog()

    End Sub


    Private Sub AddSingleDate()

        Dim data As Date = CDate(mskData.Text)

        Dim tData = data.To_ddmmyyyy_ZeroPadded & " das " & mskInicio.Text.Replace(" ", "0") & " às " & mskTermo.Text.Replace(" ", "0")

        Dim newControl As New DataCtrl
        newControl.Populate(tData)
        lDatas.Add(tData)

        ' DataCtrl raises RemoveData with its own text, which RemoveControl matches against
        ' ValorText.
        AddHandler newControl.RemoveData, AddressOf RemoveControl

        flowDatas.Controls.Add(newControl)

    End Sub


    Private Sub RemoveControl(ByVal data As String)

        Dim control As DataCtrl = Nothing

        For Each ctlr In flowDatas.Controls

            Dim dataControl As DataCtrl = TryCast(ctlr, DataCtrl)

            If Not dataControl Is Nothing AndAlso dataControl.GetAnswers.ValorText = data Then

                control = dataControl

                Exit For

            End If

        Next

        If control Is Nothing Then Exit Sub

        flowDatas.Controls.Remove(control)
        ' RemoveAll drops every equal string, keeping lDatas in step with the controls.
        lDatas.RemoveAll(Function(x) x = control.GetAnswers.ValorText)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()
        Me.Dispose()

        RaiseEvent DatasEscolhidas(lDatas)
    End Sub

    Private Sub MultiDataPicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mskInicio.Text = "00:00"
        mskTermo.Text = "23:59"
        MonthCalendar1.Value = Now()

    End Sub
End Class
