' Lists users in a grid, each with a checkbox that starts ticked, and on save writes each listed
' user's profile record back through PerfisUtilizadores. PopulateForm must run first, because the
' save handler reads the user ID from each row's Tag.
Imports Gizmox.WebGUI.Forms
Imports PAAServices
Imports PAAServices.Utilizadores

Public Class JAlterarPerfis
    Inherits InovarMais.Core.Web.FormBase


#Region "Public Methods"
    Public Sub PopulateForm(ByVal l As List(Of Tuple(Of Integer, String)))
        FillGrid(l)
    End Sub
#End Region

#Region "Private Methods"

    Private Sub FillGrid(ByVal l As List(Of Tuple(Of Integer, String)))

        DGVCorpoEducativo.Rows.Clear()
        For Each item As Tuple(Of Integer, String) In l
            DGVCorpoEducativo.Rows.Add(True, item.Item2)
            ' Tag keeps the whole tuple so btnGuardar_Click can recover the ID in Item1, while the
            ' grid shows only the name in Item2.
            LastRow(DGVCorpoEducativo).Tag = item
        Next
    End Sub

#End Region

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click

        Dim deleteItems As New List(Of Integer)
        Dim addItems As New List(Of Integer)

        For Each row As DataGridViewRow In DGVCorpoEducativo.Rows
            Dim uid As Tuple(Of Integer, String) = TryCast(row.Tag, Tuple(Of Integer, String))
            If (row.Cells(DGCCheck.Index).Value) Then
                addItems.Add(uid.Item1)
            Else
                deleteItems.Add(uid.Item1)
            End If
        Next

        Dim arr = PerfisUtilizadores.Get()
        ' Duplicate IDs make ToDictionary throw, and a grid ID missing from the fetched records
        ' makes dict(i) throw.
        Dim dict = arr.ToDictionary(Function(x) x.IDUtilizador, Function(zz) zz)

        For Each i As Integer In deleteItems
            With dict(i)
                .DataAlteracao = Now
                PerfisUtilizadores.Update(dict(i))
            End With
        Next

        For Each i As Integer In addItems
            With dict(i)
                .DataAlteracao = Now
                ' Ticked rows get an empty Perfis list, while unticked rows in the loop above keep
                ' theirs and only get a new change date.
                .Perfis = New List(Of Perfil)
                PerfisUtilizadores.Update(dict(i))
            End With
        Next
    End Sub
End Class
