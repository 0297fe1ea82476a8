' Builds a list of checkboxes for one question's answer options, taken from the view model's data
' source. Options already in the given filter start checked. GetCheckedOptions reads back the
' ticked texts and ClearSelection unticks them all. Both work only on checkboxes that Populate has
' already added to Flow.
Imports PAAServices
Imports PAAServices.Questionarios
Imports Gizmox.WebGUI.Forms

Public Class ctrlFitro 

    Dim vm As MenuEstatisticoVM

    Public Sub Populate(p As Pergunta, vm As MenuEstatisticoVM, filtro As List(Of String))
        Me.vm = vm

        lblTitulo.Text = p.Texto

        For Each r As DataRow In vm.GetDataSource(p.ID, p.Texto).Rows
            Dim key As String = InovarMais.Core.Extensions.Data.DataRows.Try(Of String)(r, "Key", "")
            Dim value As String = InovarMais.Core.Extensions.Data.DataRows.Try(Of String)(r, "Value", "")

            ' Empty values and values beginning with "<" are skipped, so they never become
            ' options.
            If value.StartsWith("<") OrElse value = "" Then
                'nada
            Else
                Dim cb As New CheckBox

                cb.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                cb.Margin = New Padding(10, 0, 0, 0)
                cb.ForeColor = Drawing.Color.Black

                ' Labels over 30 characters get about 6 pixels per character, so 40 characters
                ' gives 240. Shorter labels fill the control's width minus 15.
                If value.Length > 30 Then
                    cb.Width = 6 * value.Length
                Else
                    cb.Width = Me.Width - 15
                End If

                cb.Text = value
                cb.Tag = p.ID
                ' A box is ticked only on an exact text match with filtro, so an existing
                ' selection survives a rebuild.
                cb.Checked = filtro.Contains(value)

                ToolTip1.SetToolTip(cb, cb.Text)

                Flow.Controls.Add(cb)
            End If

        Next

    End Sub

    Public Function GetCheckedOptions() As List(Of String)
        Dim ret As New List(Of String)

        For Each c As Control In Flow.Controls

            If TypeOf c Is CheckBox AndAlso DirectCast(c, CheckBox).Checked Then
                ' The checkbox text is returned, which is the same string Populate matches against
                ' filtro.
                ret.Add(DirectCast(c, CheckBox).Text)
            End If
        Next

        Return ret
    End Function

    Public Sub ClearSelection()
        For Each c As Control In Flow.Controls

            If TypeOf c Is CheckBox Then
                DirectCast(c, CheckBox).Checked = False
            End If
        Next
    End Sub


End Class
