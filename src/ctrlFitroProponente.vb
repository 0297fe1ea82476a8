''' <summary>
''' Shows one question as a column of checkboxes, one per row of vm.GetDataSource for the question's
''' IDAssociacao, or its ID when IDAssociacao is empty. Rows whose Value is empty or starts with
''' "&lt;" get no box. A box starts checked when its text is in the supplied filter list.
''' GetCheckedOptions and ClearSelection only see the boxes that Populate added, so Populate must
''' run first.
''' </summary>
Public Class ctrlFitroProponente

    Dim vm As MenuEstatisticoProponenteVM
    Public Sub Populate(ByVal p As PAAServices.Questionarios.Pergunta, ByVal vm As MenuEstatisticoProponenteVM, ByVal filtro As List(Of String))
        Me.vm = vm
        Me.lblTitulo.Text = p.Texto

        Dim idcolumn As String = p.ID
        If p.IDAssociacao <> "" Then
            idcolumn = p.IDAssociacao
        End If

        For Each row As System.Data.DataRow In vm.GetDataSource(idcolumn, p.Texto).Rows
            Dim key As String = row.Try("Key", "")
            Dim value As String = row.Try("Value", "")
            If value.StartsWith("<") Then Continue For
            If value = "" Then Continue For


            Dim chk As New Gizmox.WebGUI.Forms.CheckBox
            chk.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            chk.Margin = New Gizmox.WebGUI.Forms.Padding(10, 0, 0, 0)
            chk.ForeColor = System.Drawing.Color.Black
            If value.Length > 30 Then
                ' A 40-character value gives a width of 6 * 40 = 240, while values of 30
                ' characters or fewer take the control width minus 15.
                chk.Width = 6 * value.Length
            Else
                chk.Width = Me.Width - 15
            End If
            chk.Text = value
            chk.Tag = idcolumn
            ' The match is an exact, case-sensitive comparison on the displayed text, not on the
            ' row Key.
            chk.Checked = filtro.Contains(value)
            Me.ToolTip1.SetToolTip(chk, chk.Text)
            Me.Flow.Controls.Add(chk)
        Next
    End Sub

    Public Function GetCheckedOptions() As List(Of String)
        Dim r As New List(Of String)
        For Each ctrl As Gizmox.WebGUI.Forms.Control In Me.Flow.Controls
            Dim chk As Gizmox.WebGUI.Forms.CheckBox = TryCast(ctrl, Gizmox.WebGUI.Forms.CheckBox)
            If chk IsNot Nothing Then
                If chk.Checked Then
                    ' The filter stores display text, which is also what Populate compares against
                    ' when it restores the checked state.
                    r.Add(chk.Text)
                End If
            End If
        Next
        Return r
    End Function
    Public Sub ClearSelection()
        For Each ctrl As Gizmox.WebGUI.Forms.Control In Me.Flow.Controls
            Dim chk As Gizmox.WebGUI.Forms.CheckBox = TryCast(ctrl, Gizmox.WebGUI.Forms.CheckBox)
            If chk IsNot Nothing Then
                chk.Checked = False
            End If
        Next
    End Sub
End Class
