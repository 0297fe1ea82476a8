' Lets a user edit the descriptive texts printed for a school year and text type, one grid row per
' text line, filtered by a moment chosen in a combo box. Populate must run first: it stores the
' year and type, fills the combo and loads the grid through ShowData. Clicking a row commits any
' edit in the text box to the previously selected line, marks that row as changed, then loads the
' clicked line. Saving commits the pending edit the same way, then sends every loaded line to the
' service.
Imports PAAServices.PAAComum
Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Web.Extensions.UI

Public Class JConfigTextosImpressao2019

    Private myAnoLetivo As Integer
    Private myTipo As PAAServices.Impressao.TipoTextos

    Private textos As PAAServices.Impressao.Textos
    Private myTag As PAAServices.Impressao.Textos.Linha
    Private lastClickedRow As Integer
    ''' <summary>
    ''' Holds the IdEnum of each edited line, one entry per commit, so it can contain repeats; the
    ''' label counts distinct entries.
    ''' </summary>
    Private lAlteracoes As New List(Of Integer)

    Public Sub Populate ( ByVal tipo As PAAServices.Impressao.TipoTextos, ByVal anoLetivo As Integer )
        Me.myAnoLetivo = anoLetivo
        Me.myTipo = tipo

        PreencheMomentos()

        ShowData()
    End Sub
    Private Sub ShowData ()
        ' The selected combo value is the moment key, where 0 means the "Global" entry.
        textos = PAAServices.Impressao.TextosServices.Get(Me.myAnoLetivo, Me.myTipo, cmbMomento.SelectedValue)

        PAWarning.Visible = False
        lblWarning.Visible = False
        PAWarning.BackgroundImage = MyResources.GetIcon(MyResourcesIcons.warning)
        PAWarning.BackgroundImageLayout = Gizmox.WebGUI.Forms.ImageLayout.Center
        PreencheDG(Me.myTipo.GetDescription)

        ' Clearing myTag stops the text box contents from being written into a line of the newly
        ' loaded set on the next click.
        myTag = Nothing
        txt.Enabled = False
    End Sub
    Private Sub PreencheMomentos ()
        ' The handler is detached while the data source is rebound so the binding doesn't trigger
        ' ShowData before the list is complete.
        RemoveHandler cmbMomento.SelectedValueChanged, AddressOf cmbMomentoSelectedValueChanged

        Dim dt As New DataTable
        dt.SetStructure
        dt.Rows.Add(0, "Global")

        For Each mom As PAAServices.Momentos.Momento In PAAServices.Momentos.MomentosService.Get(Me.myAnoLetivo)
            If mom.Ativo Then
                dt.Rows.Add(mom.Id, mom.Designacao)
            End If
        Next

        cmbMomento.SetDataSource(dt, "Key", "Value")

        AddHandler cmbMomento.SelectedValueChanged, AddressOf cmbMomentoSelectedValueChanged
    End Sub
    Private Sub cmbMomentoSelectedValueChanged ( sender As Object, e As EventArgs )
        ShowData
    End Sub
    Private Sub PreencheDG ( ByVal titulo As String )
        dg.Clear

        Me.dgtTitulo.HeaderText = titulo

        For Each t As PAAServices.Impressao.Textos.Linha In textos.Linhas
            Dim icone As Gizmox.WebGUI.Common.Resources.AssemblyResourceHandle = MyResources.GetIcon(MyResourcesIcons.tabela)
            If t.isGraph = True Then icone = MyResources.GetIcon(MyResourcesIcons.grafico)
            DG.Rows.Add(icone, "» " & t.Descricao, Not String.IsNullOrEmpty(t.TextoDescription))
            dg.lastRow.Tag = t
            dg.lastRow.Cells(dgtLegenda.Index).ToolTipText = "Dados estatísticos comentados"
            dg.lastRow.Cells(dgtWarning.Index).ToolTipText = "Registo alterado"
        Next
    End Sub
    Private Sub DG_CellClick(sender As Object, e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles dg.CellClick
        If DG.currentRow.tag Is Nothing Then
            txt.Text = ""
            txt.Enabled = False
            Exit Sub
        Else
            txt.Enabled = True
        End If

        TemAlteracoes ()

        lastClickedRow = e.RowIndex

    End Sub
    Private Sub TemAlteracoes()

        ' myTag is the line shown in the text box and lastClickedRow its row, so the changed
        ' marker lands on the row being left, not the one clicked.
        If myTag IsNot Nothing AndAlso txt.Text <> myTag.TextoDescription Then
            dg.Rows(lastClickedRow).Cells(dgtWarning.Index).Value = MyResources.GetIcon(MyResourcesIcons.warning)
            dg.Rows(lastClickedRow).Cells(dgtLegenda.Index).Value = True
            lAlteracoes.Add(myTag.IdEnum)
            If lAlteracoes.Any Then
                PAWarning.Visible = True
                lblWarning.Visible = True
                lblWarning.Text = lAlteracoes.Distinct.Count & " registo(s) alterado(s)"
            End If

            myTag.TextoDescription = txt.Text
        End If

        Continua()
    End Sub
    Private Sub Continua()
        myTag = DG.currentRow.tag

        txt.Text = myTag.TextoDescription
    End Sub
    Private Sub btGuardar_Click(sender As Object, e As EventArgs) Handles btGuardar.Click
        Dim nextRowIndex As Integer = 0
        ' On the last row this stays 0. With three rows and the current one at index 1, it becomes
        ' 2.
        If DG.currentRow.Index < DG.lastRow.Index Then
            nextRowIndex = DG.currentRow.Index + 1
        End If
        ' The synthetic click commits pending text into myTag before saving. Continua reads the
        ' current row, so the selection stays unchanged.
        DG_CellClick(dg, New Gizmox.WebGUI.Forms.DataGridViewCellEventArgs(0, nextRowIndex))
        lastClickedRow = DG.currentRow.Index

        PAAServices.Impressao.TextosServices.Save(textos)
    End Sub
End Class
