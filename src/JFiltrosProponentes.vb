''' <summary>
''' Builds a filter dialog from the view model passed to Populate, which must be called first
''' because every handler uses the stored vm. Each question from vm.GetColumnsHash gets a
''' ctrlFitroProponente, with its boxes pre-checked from the current filters, and one
''' ctrlFiltroMartelado is seeded from two fixed filter keys. btExcel gathers the selections into a
''' new dictionary keyed by each control's Tag, replaces the vm filters, closes the form and
''' publishes FiltrosAvancadosAplicados. btLimpar empties the vm filters, publishes the same message
''' and unchecks every control, but leaves the form open.
''' </summary>
Public Class JFiltrosProponentes
    Inherits InovarMais.Core.Web.FormBase
    Dim vm As MenuEstatisticoProponenteVM

    Public Sub Populate(ByVal vm As MenuEstatisticoProponenteVM)
        Me.vm = vm
        PreencheFiltros()
    End Sub

    Private Sub PreencheFiltros()
        Me.Flow.Controls.Clear()

        For Each pergunta As PAAServices.Questionarios.Pergunta In vm.GetColumnsHash()
            Dim gfd As New ctrlFitroProponente
            ' Every question control receives all selected values flattened across keys, so a
            ' value checked under one question also shows as checked under any other question with
            ' the same option text.
            gfd.Populate(pergunta, vm, vm.GetFilters().Values.SelectMany(Function(x) x).ToList())

            ' This key choice matches the column chosen inside ctrlFitroProponente.Populate, and
            ' GetFilters later uses it as the dictionary key.
            gfd.Tag = If(pergunta.IDAssociacao <> "", pergunta.IDAssociacao, pergunta.ID)
            ' A question with no displayable options is not added, so its key is absent from the
            ' dictionary GetFilters builds.
            If gfd.Flow.Controls.Count <> 0 Then
                Me.Flow.Controls.Add(gfd)
            End If
        Next

        '' handle date agr
        Dim fMinYear, fMinMonth, fMaxMonth As String
        fMinYear = "" : fMinMonth = "" : fMaxMonth = ""

        If vm.GetFilters().ContainsKey("1de58a18-0f3b-41dc-bd10-334743058e94") Then
            fMinYear = vm.GetFilters()("1de58a18-0f3b-41dc-bd10-334743058e94").First
        End If

        If vm.GetFilters().ContainsKey("61ac7ad0-a630-4eaf-880c-670ced8e4283") Then
            fMinMonth = vm.GetFilters()("61ac7ad0-a630-4eaf-880c-670ced8e4283").First
            ' First and Last read the same list, so a one-element list gives fMinMonth equal to
            ' fMaxMonth.
            fMaxMonth = vm.GetFilters()("61ac7ad0-a630-4eaf-880c-670ced8e4283").Last
        End If

        Dim calC As New ctrlFiltroMartelado
        calC.Populate(fMinYear, fMinMonth, fMaxMonth)
        Me.Flow.Controls.Add(calC)

        ' Each control is 234 wide; three question controls plus the calendar control give 4 * 234
        ' = 936.
        Me.Flow.Width = Me.Flow.Controls.Count * 234
    End Sub

    Private Function GetFilters() As Dictionary(Of String, List(Of String))
        Dim UpdatedFilters As New Dictionary(Of String, List(Of String))
        For Each ctrl As Object In Me.Flow.Controls
            Dim gf As ctrlFitroProponente = TryCast(ctrl, ctrlFitroProponente)
            If gf IsNot Nothing Then
                ' If two controls share a Tag, the later one overwrites the earlier entry.
                UpdatedFilters(CStr(gf.Tag)) = gf.GetCheckedOptions
            End If

            Dim cal As ctrlFiltroMartelado = TryCast(ctrl, ctrlFiltroMartelado)
            If cal IsNot Nothing Then

                For Each fet In cal.GetCtrlAnswers()
                    UpdatedFilters(fet.Key) = fet.Value
                Next

            End If
        Next
        Return UpdatedFilters
    End Function

    Private Sub btExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcel.Click
        ' GetFilters reads the child controls, so it must run before Close and Dispose.
        vm.SetFilters(GetFilters)
        Me.Close()
        Me.Dispose()
        Bus.Publish(New BusMsgs.FiltrosAvancadosAplicados(MyBase.SessionId))

    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        ' The vm is cleared and the message published before the boxes are unchecked.
        vm.SetFilters(New Dictionary(Of String, List(Of String)))
        Bus.Publish(New BusMsgs.FiltrosAvancadosAplicados(MyBase.SessionId))

        For Each ctrl As Object In Me.Flow.Controls
            Dim gf As ctrlFitroProponente = TryCast(ctrl, ctrlFitroProponente)
            If gf IsNot Nothing Then
                gf.ClearSelection()
            End If
            Dim cal As ctrlFiltroMartelado = TryCast(ctrl, ctrlFiltroMartelado)
            If cal IsNot Nothing Then
                cal.ClearSelection()
            End If
        Next
    End Sub
End Class
