' Builds a modal dialog with one filter panel per question and writes the ticked answers back into
' the view model. PreencheFiltros runs on Populate, so Populate must come before any button click,
' since both handlers use vm. Applying saves filters keyed by each panel's Tag, closes the dialog
' and publishes a bus message. Clearing empties the stored filters, publishes the same message,
' and unticks every panel, but leaves the dialog open.
Imports Gizmox.WebGUI.Forms
Imports PAAServices.Questionarios

Public Class JFiltrosParticipantes
    Dim vm As MenuEstatisticoParticipantesVM

    Public Sub Populate(vm As MenuEstatisticoParticipantesVM)
        Me.vm = vm
        PreencheFiltros()

    End Sub

    Private Sub PreencheFiltros()
        Flow.Controls.Clear()

        For Each p In vm.GetColumnsHash
            Dim r As New ctrlFitroParticipantes
            ' Flattens every stored list into one, so a value ticked under one question also
            ' pre-ticks an identical label under another.
            r.Populate(p, vm, vm.GetFilters.Values.SelectMany(Function(x) x).ToList)
            r.Tag = p.ID
            ' Panels without checkboxes are dropped; an empty Flow makes menuFiltrosParticipantes
            ' skip the dialog.
            If r.Flow.Controls.Count <> 0 Then Flow.Controls.Add(r)
        Next
        ' Each panel gets a fixed 234 of width, e.g. three panels give 702.
        Flow.Width = Flow.Controls.Count * 234
    End Sub

    Private Function GetFilters() As Dictionary(Of String, List(Of String))
        Dim r As New Dictionary(Of String, List(Of String))

        For Each o In Flow.Controls
            Dim c As ctrlFitroParticipantes = TryCast(o, ctrlFitroParticipantes)
            If Not c Is Nothing Then
                ' A panel with nothing ticked still gets an entry holding an empty list.
                r(c.Tag) = c.GetCheckedOptions
            End If
        Next

        Return r
    End Function

    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        vm.SetFilters(GetFilters)
        Me.Close()
        Me.Dispose()
        Bus.Publish(New BusMsgs.FiltrosAvancadosAplicados(Me.SessionId))
    End Sub

    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        vm.SetFilters(New Dictionary(Of String, List(Of String)))
        Bus.Publish(New BusMsgs.FiltrosAvancadosAplicados(Me.SessionId))
        For Each o In Flow.Controls
            Dim c As ctrlFitroParticipantes = TryCast(o, ctrlFitroParticipantes)
            If Not c Is Nothing Then
                c.ClearSelection()
            End If
        Next
    End Sub

End Class
