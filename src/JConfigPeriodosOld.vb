' Edits the start and end dates of an annual plan's three periods through date pickers. Populate
' must run first: it stores the plan and copies any dates the plan has into the pickers. The save
' handler then reads the plan's AnoLetivo and writes all six picker values back. Saving checks
' each period's own order first, checks the order between periods only if those pass, and persists
' and closes the form only when no message remains.
Imports PAAServices
Imports PAAServices.PlanosAnuais
Imports InovarMais.Core.Extensions

Public Class JConfigPeriodosOld

#Region "Fields"

    Dim _plano As PlanoAnual

#End Region

#Region "Methods"

    Public Sub Populate(ByVal p As PlanoAnual)
        _plano = p
        ' A missing date leaves its picker at whatever value it already shows, and that value is
        ' written on the next successful save.
        If p.inicio1p.HasValue Then dtp1p.Value = p.inicio1p.Value
        If p.inicio2p.HasValue Then dtp2p.Value = p.inicio2p.Value
        If p.inicio3p.HasValue Then dtp3p.Value = p.inicio3p.Value
        If p.fim1p.HasValue Then dtp1f.Value = p.fim1p.Value
        If p.fim2p.HasValue Then dtp2f.Value = p.fim2p.Value
        If p.fim3p.HasValue Then dtp3f.Value = p.fim3p.Value
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        Dim ret As List(Of String) = (New String() {BadDataOnHelper(dtp1p.Value, dtp1f.Value, "1.º periodo"),
                                                    BadDataOnHelper(dtp2p.Value, dtp2f.Value, "2.º periodo"),
                                                    BadDataOnHelper(dtp3p.Value, dtp3f.Value, "3.º periodo")}).ToList
        ' BadDataOnHelper returns an empty string for a valid period, so only real error messages
        ' remain.
        ret.RemoveAll(Function(x) x.NullOrEmpty)

        ' Ok, não há erro no agrupamento de datas...
        ' ... vamos verificar os dados entre grupos de períodos. Talvez datas de inicio e termos dispares :(
        Dim msgs As New List(Of String)
        If ret.Count = 0 Then
            Dim TempStr As String = "Data de {0} do {1} inválida."

            ' For AnoLetivo N, the periods must fit between 1 September of N and 31 August of N+1.
            If dtp1p.Value < New Date(_plano.AnoLetivo, 9, 1) Then msgs.Add(TempStr.FormatWith("início", "1.º periodo"))
            If dtp3f.Value > New Date(_plano.AnoLetivo + 1, 8, 31) Then msgs.Add(TempStr.FormatWith("termo", "3.º periodo"))
            ' Strict comparisons let a period start on the same day the previous one ends.
            If dtp2p.Value < dtp1f.Value Then msgs.Add(TempStr.FormatWith("início", "2.º periodo"))
            If dtp3p.Value < dtp2f.Value Then msgs.Add(TempStr.FormatWith("início", "3.º periodo"))

        Else
            msgs.AddRange(ret)
        End If

        If msgs.Count > 0 Then
            MyMsg.W(msgs, vbCrLf)
        Else

            ' Gravar!
            _plano.inicio1p = dtp1p.Value
            _plano.inicio2p = dtp2p.Value
            _plano.inicio3p = dtp3p.Value
            _plano.fim1p = dtp1f.Value
            _plano.fim2p = dtp2f.Value
            _plano.fim3p = dtp3f.Value
            ' The plan returned by the service replaces the held instance.
            _plano = PlanosAnuais.PlanoAnualService.Save(_plano)

            ' Fechar
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    Private Function BadDataOnHelper(ByVal inicio As Date, ByVal termo As Date, ByVal periodo As String) As String
        ' Equal dates pass; only a start after the end is an error.
        If inicio > termo Then
            Return "A data de início do {0} não pode ser maior que a de termo.".FormatWith(periodo)
        End If
        Return ""
    End Function

#End Region

End Class
