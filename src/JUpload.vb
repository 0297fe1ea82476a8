' Shows a list of files in a grid where the user can add files from disk, download them, delete
' them and edit their descriptions, then save them all. The list lficheiros is the shared state:
' each grid row's Tag holds the same Ficheiro object, so edits made through a row change the list
' entry. PopulateForm must run first, because it is the only place the list is set. Saving writes
' every file through FicheiroService, hands the list to EnviaFicheiros subscribers and closes the
' form.
Imports System.ComponentModel
Imports System.IO
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Ext
Imports InovarMais.Core.Shared
Imports InovarMais.Core.Web
Imports CalneVex.PAAServices.Ficheiros
Imports PAAServices.Ficheiros

Public Class JUpload
  Inherits FormBase

  Dim lficheiros As List(Of Ficheiro)

  Public Delegate Sub EnviaFicheirosEventHandler(ByVal l As List(Of Ficheiro))
  Public Delegate Sub RemoveFicheiroEventHandler(ByVal idFicheir As Integer)

  Public Event EnviaFicheiros As EnviaFicheirosEventHandler
  Public Event RemoveFicheiro As RemoveFicheiroEventHandler

  ''' <summary>
  ''' ToList copies the input into a new list, so adding or removing files here does not change the
  ''' caller's collection; rOnly hides both buttons and locks the grid.
  ''' </summary>
  Sub PopulateForm(ByVal lFiles As IEnumerable(Of Ficheiro), Optional ByVal rOnly As Boolean = False)
    lficheiros = lFiles.ToList
    FillGrid()

    If rOnly Then
      btnAdicionar.Visible = False
      btnGuardar.Visible = False
      DGVFicheiros.ReadOnly = True
    End If
  End Sub


  ''' <summary>
  ''' Clears and rebuilds every row from lficheiros on each call.
  ''' </summary>
  Private Sub FillGrid()
    dgtApagar.SetBtDeleteTemplate()
    DGVFicheiros.Rows.Clear()

    For Each ficheiro As Ficheiro In lficheiros
      DGVFicheiros.Rows.Add(ficheiro.Nome, ficheiro.Descricao)
      DGVFicheiros.LastRow.Tag = ficheiro
    Next
  End Sub

  Private Sub btnAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdicionar.Click
    OpenFileDialog1.ShowDialog()
  End Sub

  ''' <summary>
  ''' Added files get ID 0 and an empty description, and exist only in memory until the save button
  ''' is clicked.
  ''' </summary>
  Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
    For Each fileItem In OpenFileDialog1.Files
      Dim filename As String = Path.GetFileName(OpenFileDialog1.Files(fileItem).PostedFileName)
      Dim filebytes = File.ReadAllBytes(fileItem)
      lficheiros.Add(New Ficheiro With {.ID = 0, .Descricao = "", .Nome = filename, .Conteudo = filebytes})
    Next

    FillGrid()
  End Sub

  Private Sub DGVFicheiros_CellClick(ByVal sender As System.Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGVFicheiros.CellClick
    ' A negative row index means the header was clicked, which has no file.
    If e.RowIndex >= 0 Then
      Dim ficheiro As Ficheiro = TryCast(DGVFicheiros.Rows(e.RowIndex).Tag, Ficheiro)

      'Download do ficheiro
      If e.ColumnIndex = DGCDowload.Index Then
        SendFile(ficheiro.Conteudo, ficheiro.Nome, DownloadContentType.TextPlain)
      End If

      'Apagar
      If e.ColumnIndex = dgtApagar.Index Then
        ' Deletion goes to the service, the grid and the list, and then the ID is passed to
        ' RemoveFicheiro subscribers.
        FicheiroService.Delete(ficheiro.ID)
        DGVFicheiros.Rows.Remove(DGVFicheiros.CurrentRow)
        lficheiros.Remove(ficheiro)
        RaiseEvent RemoveFicheiro(ficheiro.ID)
      End If
    End If
  End Sub

  Private Sub DGVFicheiros_CellEndEdit(ByVal sender As System.Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGVFicheiros.CellEndEdit
    If e.RowIndex >= 0 Then
      Dim row As DataGridViewRow = DGVFicheiros.Rows(e.RowIndex)

      ' Copies the description cell into the tagged Ficheiro.
      If {DGCDowload.Index, DGCDescricao.Index}.Contains(e.ColumnIndex) Then
        Dim ficheiro As Ficheiro = TryCast(row.Tag, Ficheiro)
        ficheiro.Descricao = row.Cells(DGCDescricao.Index).Value
      End If
    End If
  End Sub

  Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
    For Each file As Ficheiro In lficheiros
     ' The returned ID replaces the stored one, so new files stop carrying 0.
     file.ID= FicheiroService.Save(file).ID   
    Next

    RaiseEvent EnviaFicheiros(lficheiros)
    Me.Close()
    Me.Dispose()
  End Sub
End Class
