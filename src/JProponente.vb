' Lets the user change who proposed an activity. Populate must run first: it keeps the activity,
' fills the combo with users that have a profile, sorted by shown text, and selects the current
' proposer. Saving records and stores the change, closes the form and raises ProponenteChanged.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores

Public Class JProponente
    Inherits FormBase
    Public Event ProponenteChanged()
    Dim at As Atividade
    Public Sub Populate(atv As Atividade)
        ' Set before PreencheCombo, which reads it for the label.
        at = atv
        PreencheCombo()
        cmbUtilizador.SelectedValue = atv.IDUtilizador

    End Sub

    Private Sub PreencheCombo()
        Dim UtlAtividade As New List(Of Tuple(Of Integer, String))

        Dim dt As New DataTable
        dt.SetStructure

        Dim perfis As List(Of PerfilUtilizador) = PerfisUtilizadores.Get()
        Dim utilizadores = UtilizadorService.Get()
        For Each u In utilizadores
            Dim p = perfis.Find(Function(f) f.IDUtilizador = u.ID)
            If p Is Nothing Then Continue For

            Dim userName = UserNameCache.GetUserFullName(u.ID)
            ' Cached full name, or the login name when that is empty, except "admin", which keeps
            ' the empty full name.
            Dim toShow = If(userName = "" AndAlso u.Nome.ToLower <> "admin", u.Nome, userName)

            UtlAtividade.Add(Tuple.Create(u.ID, toShow))
        Next

        ' A proposer no longer listed falls back to the name stored on the activity.
        If utilizadores.Any(Function(x) x.ID = at.IDUtilizador) Then
            lblProponente.Text = utilizadores.FirstOrDefault(Function(x) x.ID = at.IDUtilizador).NomeAMostrar
        Else
            lblProponente.Text = at.NomeUtilizador
        End If

        UtlAtividade.OrderBy(Function(x) x.Item2).ToList.ForEach(Sub(x) dt.Rows.Add(x.Item1, x.Item2))
        cmbUtilizador.SetDataSource(dt, "Key", "Value")

        cmbUtilizador.TrySetAutoDropDownWidth()

    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim utiliz As Object = cmbUtilizador.SelectedValue()
        at.Apply(New ChangeProponenteCommand(UserSession.Get.Nome, Now, cmbUtilizador.GetItemText(cmbUtilizador.SelectedItem)))
        AtividadeService.UpdateProponente(at, utiliz, cmbUtilizador.GetItemText(cmbUtilizador.SelectedItem))
        Me.Close()
        Me.Dispose()
        ' Raised after Dispose, so handlers shouldn't touch this form.
        RaiseEvent ProponenteChanged()
    End Sub
End Class
