' Lets the user edit, add, delete and drag-reorder a list of annual plan objectives, then hands
' the list back through the EnviaObjetivos event. PopulateForm keeps the caller's list and builds
' one ListView row per objective. Each row's text boxes and delete button carry that objective in
' Tag, so edits write straight into the shared objects. Row order lives only in the ListView. It
' is copied back into the list on delete, and into Ordem on save.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Extensions
Imports PAAServices.PlanosAnuais

Public Class JSelecionarObjetivosProjeetoEducativo
    Inherits InovarMais.Core.Web.FormBase
    ''' <summary>
    ''' Raised on save with the same list object given to PopulateForm, after each objective's Ordem
    ''' has been renumbered.
    ''' </summary>
    Public Event EnviaObjetivos(ByVal l As List(Of ObjetivoPlanoAnual))
    Dim objectivos As List(Of ObjetivoPlanoAnual)
    ''' <summary>
    ''' Rows built since the last rebuild, used as the drop-target set for every row.
    ''' </summary>
    Dim listaItems As New List(Of ListViewItem)

    ''' <summary>
    ''' Must run before any button is used, because every handler relies on objectivos being set;
    ''' the list is kept by reference, so adds and removes here change the caller's list.
    ''' </summary>
    Public Sub PopulateForm(l As List(Of ObjetivoPlanoAnual))
        objectivos = l
        PreencheLV()
    End Sub

    ''' <summary>
    ''' Drag targets are assigned only after all rows exist, so each row can be dropped on any row
    ''' except itself.
    ''' </summary>
    Private Sub PreencheLV()
        LV.Items.Clear()
        listaItems.Clear()
        For Each ob As ObjetivoPlanoAnual In objectivos
            AddRow(ob)
        Next
        For Each it As ListViewItem In LV.Items
            it.DragTargets = listaItems.ToArray()
            it.ExcludedDragTargets = New Component() {it}
        Next
    End Sub

    Private Sub AddRow(p As ObjetivoPlanoAnual)
        Dim lvItem As New ListViewItem
        lvItem.SubItems.Add("*")
        Dim txtSigla As New TextBox
        txtSigla.Text = p.Sigla
        ' Tag links the box to its objective, so the change handler writes the edit back without
        ' searching the list.
        txtSigla.Tag = p
        AddHandler txtSigla.TextChanged, AddressOf txtSiglaChanged
        lvItem.SubItems.Add(txtSigla)

        Dim txtDesc As New TextBox
        txtDesc.MaxLength = 300
        txtDesc.Text = p.Descricao
        txtDesc.Tag = p
        ToolTip1.SetToolTip(txtDesc, p.Descricao)
        AddHandler txtDesc.TextChanged, AddressOf txtDescricaoChanged
        lvItem.SubItems.Add(txtDesc)

        Dim bt As New Button
        bt.Tag = p
        bt.CustomTemplate = "btApagar"
        AddHandler bt.Click, AddressOf BtDeleteClick
        lvItem.SubItems.Add(bt)

        LV.Items.Add(lvItem)
        lvItem.Tag = p
        lvItem.BackColor = Drawing.Color.White

        lvItem.AllowDrag = True
        lvItem.AllowDrop = True
        AddHandler lvItem.DragDrop, AddressOf lvConfig_DragDrop

        listaItems.Add(lvItem)
        InovarMais.Core.Web.Style.Styler.ForceApply(bt)
        InovarMais.Core.Web.Style.Styler.ForceApply(txtSigla)
        InovarMais.Core.Web.Style.Styler.ForceApply(txtDesc)
    End Sub

    Private Sub txtSiglaChanged(sender As Object, e As EventArgs)
        Dim f As TextBox = TryCast(sender, TextBox)
        If Not f Is Nothing Then
            ' Trimmed on every keystroke change, so typing " A1 " stores "A1".
            CType(f.Tag, PAAServices.PlanosAnuais.ObjetivoPlanoAnual).Sigla = f.Text.Trim
        End If
    End Sub

    Private Sub txtDescricaoChanged(sender As Object, e As EventArgs)
        Dim f As TextBox = TryCast(sender, TextBox)
        If Not f Is Nothing Then
            CType(f.Tag, PAAServices.PlanosAnuais.ObjetivoPlanoAnual).Descricao = f.Text.Trim
        End If
    End Sub

    Private Sub BtDeleteClick(sender As Object, e As EventArgs)
        Dim ob As PAAServices.PlanosAnuais.ObjetivoPlanoAnual
        Dim bt As Button = TryCast(sender, Button)
        If Not bt Is Nothing Then
            ob = CType(bt.Tag, PAAServices.PlanosAnuais.ObjetivoPlanoAnual)
            ' The objective is passed through the confirmation dialog and reaches Delete only if
            ' the user answers yes.
            MyMsg.YN(MyMsg.MyWarnings.ConfirmaApagaRegisto.GetDescription, AddressOf Delete, ob)
        End If
    End Sub

    Private Sub lvConfig_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)

        Dim t As Component = TryCast(e, DragDropEventArgs).ExplicitTarget
        Dim s As Component = TryCast(e, DragDropEventArgs).Source
        Dim tTarget As ListViewItem = TryCast(t, ListViewItem)
        Dim sSource As ListViewItem = TryCast(s, ListViewItem)

        If Not tTarget Is Nothing AndAlso Not sSource Is Nothing Then
            Dim iDest As Integer = tTarget.Index
            Dim iOri As Integer = sSource.Index
            ' Only the ListView rows move here; objectivos keeps its old order until Delete or
            ' save reads the row order back.
            InovarMais.Core.Web.Extensions.UI.ListViews.MoveItem(LV, iOri, iDest)
            LV.Update()
        End If

    End Sub

    Private Sub Delete(ob As PAAServices.PlanosAnuais.ObjetivoPlanoAnual)
        ' The list is rebuilt from the current row order before removing, so earlier drag reorders
        ' survive the rebuild.
        objectivos.Clear()
        For Each it As ListViewItem In LV.Items
            objectivos.Add(CType(it.Tag, ObjetivoPlanoAnual))
        Next
        objectivos.Remove(ob)
        PreencheLV()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        ' Siglas are compared exactly, so two newly added rows that both still have "" block the
        ' save.
        If (objectivos.Select(Function(l) l.Sigla).Distinct.Count <> objectivos.Count) Then
            MyMsg.W("Existem siglas repetidas." & vbCrLf & "Para a correta identificação em todo o programa, é necessário que isso não aconteça.")
            Exit Sub
        End If

        ' Ordem runs 1..n in the order rows are shown, after any drags.
        Dim i As Integer = 1
        For Each item As ListViewItem In LV.Items
            TryCast(item.Tag, ObjetivoPlanoAnual).Ordem = i
            i += 1
        Next

        RaiseEvent EnviaObjetivos(objectivos)
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click
        Dim p As New ObjetivoPlanoAnual With {
            .Descricao = "",
            .Sigla = ""
        }
        objectivos.Add(p)
        AddRow(p)
        ' Every row's targets are refreshed, so existing rows can also be dropped on the new row.
        For Each it As ListViewItem In LV.Items
            it.DragTargets = listaItems.ToArray()
            it.ExcludedDragTargets = New Component() {it}
        Next
    End Sub
End Class
