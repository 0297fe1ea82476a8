' Shows history lines one row per string and hides txtMotivo. The activity overload sorts the
' entries by date, turns each into a string and passes the list to the string-list overload.
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions.UI

Public Class JHistorico
    Inherits FormBase

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Populate(lHist As List(Of String))
        DG.Clear()

        For Each i In lHist
            Me.DG.Rows.Add(i)
        Next
        txtMotivo.Visible = False
    End Sub

    ''' <summary>The activity's history, oldest first.</summary>
    Public Sub Populate(atividade As PAAServices.Atividades.Atividade)
        Populate(atividade.ListaHistorico.OrderBy(Function(h) h.Data).Select(Function(h) h.ToString()).ToList())
    End Sub

End Class
