' Lists school years in a grid, newest first, and shows for each one whether an annual plan
' already exists. PopulateForm loads the years into the shared list and calls FillGrid, which asks
' the plan service once per year. Ticking the plan checkbox raises CriaPlanoNoAno and reloads the
' form. Clicking the recover column opens JRecuperacao with Recover as its callback, which raises
' Recuperou. The add button saves the year after the highest one and updates both the list and the
' grid without reloading.
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web
Imports InovarMais.Core.Web.Extensions
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices

Public Class JGerirAnosLetivos
    Inherits FormBase

#Region "Global Variables"

    ''' <summary>
    ''' Filled by PopulateForm; FillGrid and the add button read it, so PopulateForm must run first.
    ''' </summary>
    Private lanosLetivos As List(Of AnosLetivos.AnoLetivo)

#End Region

#Region "Events"

    Public Event CriaPlanoNoAno(ano As Integer)
    Public Event Recuperou()

#End Region

#Region "Methods"

    Public Sub PopulateForm()

        'Buscar os planos
        lanosLetivos = AnosLetivos.AnoLetivoService.Get
        'Defenir as definições do datagrid para a coluna da ação
        'Recuperar
        Me.funRecuperar.Image = MyResources.GetIcon(MyResourcesIcons.refresh)
        Me.funRecuperar.ImageLayout = DataGridViewImageCellLayout.Normal
        Me.funRecuperar.ValuesAreIcons = True
        Me.funRecuperar.IsExcludedFromColumnChooser = True

        'Esconder os botões dos alunos
        If AppSession.temAluno Then
            Me.btnAdicionar.Visible = False
            Me.lblWarning.Visible = True
        End If


        FillGrid()

    End Sub

    Private Sub FillGrid()
        'Limpar datagrid
        DataGrids.Clear(DGVAnoLetivo)

        'Preencher data grid
        For Each anoLetivo In lanosLetivos.OrderByDescending(Function(x) x.AnoLetivoInteiro)
            Dim idAnoLetivo = anoLetivo.ID
            Dim PlanoAnual = PlanosAnuais.PlanoAnualService.GetByAnoLetivo(anoLetivo.AnoLetivoInteiro)

            ' The checkbox cell is True when a plan already exists for that year.
            DGVAnoLetivo.Rows.Add(anoLetivo.AnoLetivoTexto, Not PlanoAnual.IsNew)

            If Not PlanoAnual.IsNew Then
                'Desativar a edição na coluna do checkBox
                DGVAnoLetivo.LastRow.Cells(funCriaPlano.Name).ReadOnly = True
            End If

            DGVAnoLetivo.LastRow.Tag = anoLetivo

            If PlanoAnual.IsNew Then
                ' Years without a plan show an empty icon in the recover column instead of the
                ' refresh icon.
                DGVAnoLetivo.LastRow.Cells(funRecuperar.Name).Value = New IconResourceHandle("")
            End If

        Next
    End Sub

#End Region

#Region "Control Events"


    Private Sub DGVAnoLetivo_CellClick(ByVal sender As Object, ByVal e As Gizmox.WebGUI.Forms.DataGridViewCellEventArgs) Handles DGVAnoLetivo.CellClick

        If DataGrids.SkipCellClick(DGVAnoLetivo, e) Then Exit Sub
        Dim anoLetivo = DirectCast(DGVAnoLetivo.Rows(e.RowIndex).Tag, AnosLetivos.AnoLetivo)
        If e.ColumnIndex = funCriaPlano.Index Then
            ' The plan is checked again at click time, so years that already have a plan raise
            ' nothing; after raising, PopulateForm rebuilds both the list and the grid.
            If PlanosAnuais.PlanoAnualService.GetByAnoLetivo(anoLetivo.AnoLetivoInteiro).IsNew Then
                RaiseEvent CriaPlanoNoAno(anoLetivo.AnoLetivoInteiro)
                PopulateForm()
            End If
            Exit Sub

        End If

        If e.ColumnIndex = funRecuperar.Index Then
            Dim janela As New JRecuperacao
            janela.Populate(anoLetivo.AnoLetivoInteiro, AddressOf Recover)
            janela.ShowDialog()

        End If

    End Sub

    Private Sub Recover(warning As String)
        If Not String.IsNullOrEmpty(warning) Then
            MyMsgBig.W(warning)
        End If
        RaiseEvent Recuperou()
    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click

        Dim anoLetivo As Integer = 0
        If lanosLetivos.Count > 0 Then
            ' For example, if the highest year is 2016, the new one is 2017, and Mid("2018", 3)
            ' gives "18", so the text is "2017/18".
            anoLetivo = lanosLetivos.Max(Function(x) x.AnoLetivoInteiro) + 1
        End If
        'Na primeira vez não existem anos letivos
        If lanosLetivos.Count = 0 Then
            ' With no years yet, the first one is fixed at 2015, giving "2015/16".
            anoLetivo = 2015
        End If
        'Se o ano resultante for 2016 então o proximo ano letivo é 2017 então
        Dim proximoAnoLetivo = anoLetivo + 1
        'Utilizaremos este texto como ano letivo
        'Se o anoletivo for o texto então vamos usar o segundo parametro
        Dim anoLetivoTexto As String = anoLetivo.ToString & "/" & Mid(proximoAnoLetivo.ToString, 3)

        Dim ano = New AnosLetivos.AnoLetivo With {.AnoLetivoInteiro = anoLetivo, .AnoLetivoTexto = anoLetivoTexto}
        'Grava ano
        ano = AnosLetivos.AnoLetivoService.Save(ano, UserSession.Get.Nome)
        DGVAnoLetivo.Rows.Add(ano.AnoLetivoTexto)
        'Associar Tag
        DGVAnoLetivo.LastRow.Tag = ano
        DGVAnoLetivo.LastRow.Cells(funRecuperar.Name).Value = New IconResourceHandle("")
        lanosLetivos.Add(ano)

        ' The row is added at the end and then moved to the top, to keep the newest-first order
        ' that FillGrid uses.
        DataGrids.MoveRow(DGVAnoLetivo, DGVAnoLetivo.LastRow.Index, 0)
    End Sub


#End Region

End Class
