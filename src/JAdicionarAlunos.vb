' Dialog for editing a class's students in a grid. PopulateForm must run first: it keeps the class
' and fills one row per student. Each row is tagged with its student object, so edits, adds and
' deletes act on the class's Alunos list directly. Saving passes that list to listeners through
' AtualizaAluno and closes the form, while deletions are also written to the stored class at once.
Imports System.Collections.Generic
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web
Imports PAAServices
Imports PAAServices.Turmas

Public Class JAdicionarAlunos
    Inherits FormBase

    ''' <summary>
    ''' The class being edited. It is set by PopulateForm and used by every handler.
    ''' </summary>
    Private t As Turma
    Public Event AtualizaAluno(lAlunos As IEnumerable(Of AlunoNaTurma))

    Public Sub PopulateForm(ByVal t As Turma)

        Me.t = t

        SetBtDeleteTemplate(DGCApagar)

        FillGrid()

    End Sub

    Private Sub FillGrid()

        DGVCorpoEducativo.Rows.Clear()

        For Each at As AlunoNaTurma In t.Alunos

            DGVCorpoEducativo.Rows.Add(at.Processo, at.Nome)

            DGVCorpoEducativo.LastRow.Tag = at

        Next

    End Sub

    Private Sub btnNovoAluno_Click(sender As System.Object, e As System.EventArgs) Handles btnNovoAluno.Click

        ' The new student starts empty and joins the list before any cell is edited, so it is
        ' passed on even if left blank.
        DGVCorpoEducativo.Rows.Add("", "")

        Dim at = New AlunoNaTurma

        DGVCorpoEducativo.LastRow.Tag = at

        t.Alunos.Add(at)

    End Sub

    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click

        RaiseEvent AtualizaAluno(t.Alunos)

        Me.Close()

        Me.Dispose()

    End Sub

    Private Sub DGVCorpoEducativo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVCorpoEducativo.CellClick

        If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGCApagar.Index Then

            ' The clicked row index is passed to ApagaAluno through the confirmation call.
            MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription, AddressOf ApagaAluno, e.RowIndex)

        End If

    End Sub

    Private Sub DGVCorpoEducativo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGVCorpoEducativo.CellEndEdit

        If e.RowIndex >= 0 Then

            Dim at = TryCast(DGVCorpoEducativo.Rows(e.RowIndex).Tag, AlunoNaTurma)

            Dim val As String = DGVCorpoEducativo.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

            ' Column 0 holds Processo, because FillGrid adds it first; an edit in any other column
            ' writes Nome.
            If e.ColumnIndex = 0 Then
                at.Processo = val
            Else
                at.Nome = val
            End If

        End If

    End Sub

    Private Sub ApagaAluno(indexLinha As Integer)

        Dim row = DGVCorpoEducativo.Rows(indexLinha)

        Dim at = TryCast(row.Tag, AlunoNaTurma)

        ' The position is read before removal so the same place can be removed from the stored
        ' copy.
        Dim i = t.Alunos.IndexOf(at)

        t.Alunos.Remove(at)

        DGVCorpoEducativo.Rows.Remove(row)

        ' Deletion is saved here immediately, on the class as it is stored, where the students
        ' keep their places. Adds and edits are only passed on through the event.
        Dim guardada = TurmaService.GetByIds({t.Id}).FirstOrDefault()
        If guardada IsNot Nothing AndAlso i < guardada.Alunos.Count Then
            guardada.Alunos.RemoveAt(i)
            TurmaService.Save(guardada)
        End If

    End Sub

End Class
