' Builds a filter panel from the view model's columns and writes the chosen options back to it.
' Populate must run first, because it stores the vm that the apply and clear handlers use.
' PreencheFiltros adds one ctrlFitro for each column not on the ignore list, then one
' ctrlFiltroMartelado fed from two fixed filter keys. Applying reads every control back into a
' dictionary, stores it in vm, closes the form and publishes FiltrosAvancadosAplicados. Clearing
' empties vm's filters, publishes the same message and resets each control.
Imports PAAServices
Imports PAAServices.Questionarios
Public Class JFiltros
    Inherits InovarMais.Core.Web.FormBase
    Dim vm As MenuEstatisticoVM
    Dim lIgnoreList As New List(Of String)

    Public Sub Populate(vm As MenuEstatisticoVM)
        Me.vm = vm
        PreencheFiltros()
    End Sub

    Private Sub BuildIgnoreList()
        lIgnoreList.Clear()
        lIgnoreList.Add(Questionarios.Proposta.DescricaoResumida)
        lIgnoreList.Add(Questionarios.Proposta.NumeroParticipantes)
        lIgnoreList.Add(Questionarios.Proposta.Alunos)
        lIgnoreList.Add(Questionarios.Proposta.CustoDespesas)
        lIgnoreList.Add(Questionarios.Proposta.Orcamento)
        lIgnoreList.Add(Questionarios.Proposta.Datas)
    End Sub


    Private Sub PreencheFiltros()
        BuildIgnoreList()
        Flow.Controls.Clear()
        For Each i In vm.GetColumnsHash

            ' Columns on the ignore list get no filter control.
            If lIgnoreList.Contains(i.ID) Then Continue For
            Dim ctrl As New ctrlFitro
            ' Each control receives the selected values of all filters, flattened into one list
            ' whatever column they came from.
            ctrl.Populate(i, vm, vm.GetFilters.Values.SelectMany(Function(x) x).ToList)
            ' GetFilters reads the column ID from Tag and uses it as the dictionary key.
            ctrl.Tag = i.ID
            ' A nonzero count converts to True, so columns that yield no options add no control.
            If ctrl.Flow.Controls.Count Then
                Me.Flow.Controls.Add(ctrl)
            End If
        Next
        Dim s As String = ""
        Dim b As String = ""
        Dim e As String = ""
        ' Keys that are absent leave empty strings. For the second key, its first and last values
        ' become b and e, and a single-value list gives the same value for both.
        If vm.GetFilters.ContainsKey("1de58a18-0f3b-41dc-bd10-334743058e94") Then
            s = vm.GetFilters("1de58a18-0f3b-41dc-bd10-334743058e94").First
        End If
        If vm.GetFilters.ContainsKey("61ac7ad0-a630-4eaf-880c-670ced8e4283") Then
            b = vm.GetFilters("61ac7ad0-a630-4eaf-880c-670ced8e4283").First
            e = vm.GetFilters("61ac7ad0-a630-4eaf-880c-670ced8e4283").Last
        End If
        Dim c As New ctrlFiltroMartelado
        c.Populate(s, b, e)
        Me.Flow.Controls.Add(c)
        ' The panel is 234 pixels wide for each control, so five controls give 1170.
        Me.Flow.Width = Me.Flow.Controls.Count * 234
    End Sub
    Private Function GetFilters() As Dictionary(Of String, List(Of String))
        Dim dic As New Dictionary(Of String, List(Of String))
        For Each i In Flow.Controls
            Dim Cf As ctrlFitro = TryCast(i, ctrlFitro)
            If Cf IsNot Nothing Then
                ' Keys from ctrlFiltroMartelado are written afterwards and would overwrite a
                ' column key with the same value.
                dic(CStr(Cf.Tag)) = Cf.GetCheckedOptions
            End If
            Dim CfM As ctrlFiltroMartelado = TryCast(i, ctrlFiltroMartelado)
            If CfM IsNot Nothing Then
                For Each j In CfM.GetCtrlAnswers
                    dic(j.Key) = j.Value
                Next
            End If
        Next
        Return dic
    End Function

    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        ' The filters must be read from the controls before the form is disposed.
        vm.SetFilters(GetFilters)
        Me.Close()
        Me.Dispose()
        Bus.Publish(Of BusMsgs.FiltrosAvancadosAplicados)(New BusMsgs.FiltrosAvancadosAplicados(SessionId))
    End Sub

    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        ' The message is published before the controls are reset.
        vm.SetFilters(New Dictionary(Of String, List(Of String)))
        Bus.Publish(Of BusMsgs.FiltrosAvancadosAplicados)(New BusMsgs.FiltrosAvancadosAplicados(SessionId))
        For Each i In Flow.Controls
            Dim Cf As ctrlFitro = TryCast(i, ctrlFitro)
            If Cf IsNot Nothing Then
                Cf.ClearSelection()
            End If
            Dim CfM As ctrlFiltroMartelado = TryCast(i, ctrlFiltroMartelado)
            If CfM IsNot Nothing Then
                CfM.ClearSelection()
            End If
        Next
    End Sub
End Class
