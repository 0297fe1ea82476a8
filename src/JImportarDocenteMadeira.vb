' Lets a user pick a spreadsheet, turns its rows into teacher records and saves the acceptable
' ones through the user services. The import button opens the file dialog. Its FileOk handler
' reads the sheet, and UpsertDocentes filters the records and removes duplicate BIs. UpsertDocente
' then saves each record whose OK flag is set. The shared importou flag makes closing the form
' raise ImportouDocentes before all of its handlers are detached.
Imports i9.SingleSession.UI
Imports Gizmox.WebGUI.Forms

Public Class JImportarDocenteMadeira

  Public Event ImportouDocentes()
  Dim importou As Boolean

  Public Sub PopulateForm()
    lbTexto.Text = ""

  End Sub

  Private Sub OpenFileDialogXLS_FileOk(sender As Object, e As ComponentModel.CancelEventArgs) Handles OpenFileDialogXLS.FileOk
    Try
      Dim docentes As New List(Of DocenteData)
      Dim filePath As String = OpenFileDialogXLS.File.FileName

      Dim dt As DataTable = ExcelLoader.GetDataTableXLSX(filePath)
      For Each dr As DataRow In dt.Rows
        ' Column 0 is read as the BI and column 1 as the name.
        Dim bi As String = dr(0).ToString()
        Dim nome As String = dr(1).ToString()
        Dim docente As New DocenteData(nome, bi)
        docentes.Add(docente)
      Next

      ' Any exception while reading or saving goes to the catch below, so the imported count is
      ' not shown.
      UpsertDocentes(docentes, filePath)

    Catch ex As Exception

      MyMsg.W("Ocorreu um erro enquanto tentava ler o ficheiro." & vbCrLf & ex.Message)

    End Try

  End Sub

  Private Class DocenteData
    Public Sub New(nome As String, bi As String)
      Me.Nome = nome
      ' A blank or whitespace-only name leaves BI unset and OK False, so UpsertDocentes later
      ' drops the record.
      If ValidInitialData(nome) Then
        Me.BI = bi
        ' OK is True only when the service reports that this BI is not already in use as a login.
        OK = ValidLogin(bi)
        End If

    End Sub
    Public Property Nome As String
    Public Property BI As String
    Public Property OK As Boolean

    Private Function ValidInitialData(nome As String) As Boolean

      If Trim(nome) = "" Then
        Return False
      Else
        Return True
      End If

    End Function

    Private Function ValidLogin(login As String) As Boolean
      Dim used As Boolean = PAAServices.Utilizadores.ImpDocentes.CheckIfLoginIsInUse(login, "")
      Return Not used
    End Function


  End Class

  Private Function UpsertDocente(docente As DocenteData, fileName As String) As Boolean

    ' Records rejected by the login check make no service call and are not counted.
    If Not docente.OK Then Return False

    PAAServices.Utilizadores.ImpDocentes.GravaDocente(docente.Nome,
                                                      docente.Nome,
                                                      "",
                                                      "no.email@nowhere.com",
                                                      "",
                                                      docente.BI,
                                                      1,
                                                      False,
                                                      0, False,
                                                      UserSession.Get.Nome)

    PAAServices.Utilizadores.ImpDocentes.UpsertUserMadeira(docente.BI, docente.BI, "no.email@nowhere.com", UserSession.Get.Nome, docente.Nome)
    Return True

  End Function

  Private Sub Me_FormClosing(sender As Object, e As EventArgs) Handles Me.FormClosing

    If importou Then
      RaiseEvent ImportouDocentes()
    End If

    DisposeHandlers()
  End Sub

#Region "Local Functions"

  Private Sub UpsertDocentes(docentes As List(Of DocenteData), fileName As String)

    ' For example, rows (123, Ana), (123, Rui) and (456, blank) leave only Ana. The blank-name
    ' record has no BI, and the later duplicate BI is dropped below.
    docentes.RemoveAll(Function(x) String.IsNullOrEmpty(x.Nome) OrElse String.IsNullOrEmpty(x.BI))

    Dim ok As Integer
    For Each docente As DocenteData In ListarDocentesValidosERegistaOsInvalidos(docentes)
      ' This is set before the save result is known, so even a rejected record makes closing raise
      ' ImportouDocentes.
      importou = True
      Dim result As Boolean = UpsertDocente(docente, fileName)
      If result Then
        ok += 1
      End If

    Next

    MyMsg.W("Foram importados " & ok & " docentes.")
  End Sub

  Private Function ListarDocentesValidosERegistaOsInvalidos(docentes As List(Of DocenteData)) As List(Of DocenteData)

    Dim correctDocentes As New List(Of DocenteData)

    For Each mbr As DocenteData In docentes
      Dim b As DocenteData = mbr
      ' The first record for each BI wins.
      If correctDocentes.Exists(Function(x) x.BI = b.BI) Then

      Else
        correctDocentes.Add(b)


      End If

    Next

    Return correctDocentes

  End Function

  Private Sub DisposeHandlers()

    ' This runs after the RaiseEvent in FormClosing, so subscribers still receive the event before
    ' each delegate is removed.
    If ImportouDocentesEvent IsNot Nothing Then
      For Each d As [Delegate] In ImportouDocentesEvent.GetInvocationList
        RemoveHandler ImportouDocentes, CType(d, ImportouDocentesEventHandler)
      Next
    End If

  End Sub

#End Region

  Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
    OpenFileDialogXLS.ShowDialog()
  End Sub


End Class
