' Shows the periods (Momento records) of one school year in a grid, lets users without a student
' context add and rename them, and validates dates and names before saving. Populate must run
' first: it stores the year and tags each row with its Momento. The save handler reads those tags
' back, overwrites them from the cells and passes the whole list to MomentosService.Save. When
' validation fails, bad date cells are shaded pink and the form stays open.
Option Explicit On
Option Strict On
Imports InovarMais.Core.Web
Imports InovarMais.Core.Extensions
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions
Imports PAAServices.Momentos

Public Class JConfigPeriodos

   Private myAnoLetivo As Integer
   Sub New()
      ' Esta chamada é exigida pelo designer do Windows Form.
      InitializeComponent()

      ' Adicione qualquer inicialização após a chamada InitializeComponent().

   End Sub

   Sub Populate(ByVal anoLetivo As Integer)
      myAnoLetivo = anoLetivo
      btnAdicionar.Visible = Not AppSession.temAluno
      dgtMomento.ReadOnly = AppSession.temAluno
      DG.Clear

      For Each x As Momento In MomentosService.Get(myAnoLetivo)
         DG.Rows.Add(x.Designacao, x.Inicio.To_ddmmyyyy_ZeroPadded, x.Fim.To_ddmmyyyy_ZeroPadded, x.Ativo)
         ' The tag lets saving update this same Momento instead of building a new one.
         DG.LastRow.Tag = x
      Next
   End Sub

   Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
      DG.Rows.Add()
      DG.LastRow.Tag = New Momento()
   End Sub

   Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
      Dim ps = New List(Of Momento)

      For Each r As DataGridViewRow In DG.Rows
         Dim it = DirectCast(r.Tag, Momento)
         r.Cells(dgtInicio.Index).Style.BackColor = Color.White
         r.Cells(dgtFim.Index).Style.BackColor = Color.White
         it.Designacao = CStr(r.Cells(dgtMomento.Index).Value)
         ' The date 1/1/1900 marks an unreadable date; later checks look for the year 1900.
         it.Inicio = New Date(1900, 1, 1)
         it.Fim = New Date(1900, 1, 1)

         If IsDate(r.Cells(dgtInicio.Index).Value) Then
            it.Inicio = CDate(r.Cells(dgtInicio.Index).Value)
         Else
            r.Cells(dgtInicio.Index).Style.BackColor = Color.LightPink
         End If

         If IsDate(r.Cells(dgtFim.Index).Value) Then
            it.Fim = CDate(r.Cells(dgtFim.Index).Value)
         Else
            r.Cells(dgtFim.Index).Style.BackColor = Color.LightPink
         End If

         If it.Inicio > it.Fim Then
            ' A pair is reset only if neither date already holds the marker. For example, a valid
            ' start with an unreadable end is already shaded and stays as it is.
            If Not {it.Inicio.Year, it.Fim.Year}.Contains(1900) Then
               it.Inicio = New Date(1900, 1, 1)
               it.Fim = New Date(1900, 1, 1)
               r.Cells(dgtInicio.Index).Style.BackColor = Color.LightPink
               r.Cells(dgtFim.Index).Style.BackColor = Color.LightPink
            End If
         End If

         it.Ativo = CBool(r.Cells(dgtDisp.Index).Value)
         it.AnoLetivo = myAnoLetivo
         ps.Add(it)
      Next

      DG.ClearSelection()
      Dim badDat = ps.Any(Function(x) x.Inicio.Year = 1900) OrElse ps.Any(Function(x) x.Fim.Year = 1900)
      Dim l = New List(Of String)

      If badDat Then
         l.Add("Existem datas inválidas ou datas cujo o início é superior ao fim.")
      End If

      ' Names are compared in upper case, with Nothing counted as empty, so "1º Período" and "1º
      ' período" count as duplicates.
      If ps.Count <> (From x In ps Select If(x.Designacao, String.Empty).ToUpper).Distinct.Count Then
         l.Add("Existem designações de períodos repetidas.")
      End If

      If l.Any Then
         ' All messages appear together, and nothing is saved until the user fixes the shaded
         ' cells.
         MyMsg.W(String.Join(vbCrLf, l))
         Exit Sub
      End If

      MomentosService.Save(ps)
      Me.Close()
      Me.Dispose()
   End Sub

   Private Function BadDataOnHelper(inicio As Date, termo As Date, periodo As String) As String

      If inicio > termo Then
         Return "A data de início do {0} não pode ser maior que a de termo.".FormatWith(periodo)
      End If

      Return ""
   End Function
End Class
