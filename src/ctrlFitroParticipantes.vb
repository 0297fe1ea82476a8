' Fills one question's panel with a checkbox per answer value from the view model's data source,
' then reads or clears those boxes for the parent dialog. Selections travel as plain label
' strings: a box starts ticked when its text is in the given list, and GetCheckedOptions returns
' ticked texts in flow order.
Imports System.Drawing
Imports Gizmox.WebGUI.Forms
Imports PAAServices.Questionarios
Imports InovarMais.Core.Extensions.Data.DataRows

Public Class ctrlFitroParticipantes

    Dim vm As MenuEstatisticoParticipantesVM

    Public Sub Populate(p As Pergunta, vm As MenuEstatisticoParticipantesVM, filtro As List(Of String))
        Me.vm = vm
        lblTitulo.Text = p.Texto

        For Each k As DataRow In vm.GetDataSource(p.ID, p.Texto).Rows
            Dim key As String = k.Try("Key", "")
            Dim valor As String = k.Try("Value", "")
            ' Empty values and values starting with "<" get no checkbox.
            If Not valor.StartsWith("<") AndAlso valor <> "" Then
                Dim r As New CheckBox
                With r
                    .Font = New Drawing.Font("Trebuchet MS", 8.25!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, 0)
                    .Margin = New Padding(10, 0, 0, 0)
                    .ForeColor = Color.Black
                    ' Long labels widen by 6 per character, so 40 characters give 240; shorter
                    ' ones take the panel width minus 15.
                    If valor.Length > 30 Then
                        .Width = 6 * valor.Length
                    Else
                        .Width = Me.Width - 15
                    End If

                    .Text = valor
                    .Tag = p.ID
                    ' Matching is by exact text, not by the row's Key.
                    .Checked = filtro.Contains(valor)

                End With
                ' The tooltip shows the full text, which a narrow box may cut off.
                ToolTip1.SetToolTip(r, r.Text)
                Flow.Controls.Add(r)
            End If

        Next
    End Sub

    Public Function GetCheckedOptions() As List(Of String)
        Dim r As New List(Of String)
        For Each ctl As Control In Flow.Controls
            Dim c As CheckBox = TryCast(ctl, CheckBox)
            ' Only CheckBox children count; other controls in Flow are ignored.
            If c IsNot Nothing AndAlso c.Checked Then
                r.Add(c.Text)
            End If
        Next
        Return r
    End Function

    ''' <summary>
    ''' Only unticks the boxes; the caller resets the view model's filters.
    ''' </summary>
    Public Sub ClearSelection()
        For Each ctl As Control In Flow.Controls
            Dim c As CheckBox = TryCast(ctl, CheckBox)
            If c IsNot Nothing Then
                c.Checked = False
            End If
        Next
    End Sub

End Class
