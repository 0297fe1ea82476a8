' Each dictionary entry passed to Populate becomes one row, key before value, after DG.Clear.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI

Public Class JShowStudentsNames

    Sub Populate(lista As Dictionary(Of String, String))
        DG.Clear
        ' An empty dictionary adds no rows after the clear.
        For Each kvp As KeyValuePair(Of String, String) In lista
            DG.Rows.Add(kvp.Key, kvp.Value)
        Next
    End Sub

End Class
