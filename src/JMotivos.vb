' Lists MotivoCancelamento records from QuestionarioService in DG and lets the user add, activate
' or deactivate, rename and delete the non-official ones, writing an audit Log for each change.
' Populate fills one row per record and keeps that record in the row's Tag. Edits of the text and
' active cells are only applied when btnGuardar is clicked, which builds lLogs by comparing cells
' with the tags and then hands everything to Save. Renames and deletions started from the icon
' columns are saved at once, through the RecebeNovoTexto and DeleteMotivo callbacks, both of which
' act on DG.CurrentRow.
Imports Gizmox.WebGUI.Forms
Imports InovarMais.Core.Web.Extensions.UI
Imports PAAServices.Atividades
Imports PAAServices.Log
Imports PAAServices.Questionarios

Public Class JMotivos

  Private Const LogIdMenu As LogId = LogId.MenuMotivosLog

  ''' <summary>
  ''' Audit entries gathered by btnGuardar_Click and written by Save. It is reset at the start of
  ''' every save click, so a click that stops at validation leaves it empty.
  ''' </summary>
  Private lLogs As List(Of Log)


  Public Sub Populate()
    Me.PreencheDG()
  End Sub

  Private Sub PreencheDG()
    Me.DG.RowsDefaultCellStyle.WrapMode = DataGridViewTriState.True
    DG.Clear()

    ' Official records get no edit or delete icon. Only the official record whose text is "Outro"
    ' gets the icon that lists its uses.
    For Each motivo In QuestionarioService.GetMotivos(True).OrderBy(Function(x) x.Texto)
      Dim oficialEditIcon = MyResources.GetIcon(MyResourcesIcons.editar)
      If motivo.Oficial Then oficialEditIcon = Nothing
      Dim oficialDeleteIcon = MyResources.GetIcon(MyResourcesIcons.eleminar)
      If motivo.Oficial Then oficialDeleteIcon = Nothing

      Dim consultarOutrosMotivosIcon = If(motivo.Oficial AndAlso motivo.Texto = "Outro", MyResources.GetIcon(MyResourcesIcons.docs), Nothing)
      DG.Rows.Add(motivo.Ativo, motivo.Texto, oficialEditIcon, consultarOutrosMotivosIcon, oficialDeleteIcon)
      DG.LastRow.Tag = motivo
      ' Text stays editable only on new non-official rows. Saved rows can be renamed only through
      ' the edit dialog.
      If motivo.Oficial OrElse Not motivo.IsNew Then DG.LastRow.Cells(dgtMotivo.Index).ReadOnly = True

      DG.LastRow.Cells(dgtEdit.Index).ToolTipText = "Alterar"
      DG.LastRow.Cells(dgtUsed.Index).ToolTipText = "Consultar outros motivos"
      DG.LastRow.Cells(dgtDelete.Index).ToolTipText = "Remover"
      ' Together with the wrap mode set above, this lets long texts show on several lines.
      DG.AutoResizeRow(DG.LastRow.Index)
    Next

  End Sub

  Private Sub btnGuardar_Click(sender As Object, e As System.EventArgs) Handles btnGuardar.Click
    Dim lMsgs As New List(Of String)
    lLogs = New List(Of Log)

    ' Stops at the first new row with blank text, so the warning appears once however many such
    ' rows exist.
    For Each row As DataGridViewRow In DG.Rows
      If DirectCast(row.Tag, MotivoCancelamento).IsNew AndAlso String.IsNullOrWhiteSpace(CStr(row.Cells(dgtMotivo.Index).Value)) Then
        lMsgs.Add("Existem motivos novos sem texto. Preencha o texto antes de guardar.")
        Exit For
      End If
    Next
    If lMsgs.Any Then
      MyMsg.W(String.Join(Environment.NewLine, lMsgs))
      Return
    End If

    Dim logKeyAdd = LogHelper.BuildKey(LogId.MenuMotivosLog, LogId.AdicionarMotivosLog)
    Dim logKeyRemove = LogHelper.BuildKey(LogId.MenuMotivosLog, LogId.RemoverMotivosLog)
    Dim logKeyEdit = LogHelper.BuildKey(LogId.MenuMotivosLog, LogId.AlterarMotivosLog)

    For Each row As DataGridViewRow In DG.Rows
      Dim motivo = DirectCast(row.Tag, MotivoCancelamento)
      Dim texto = row.Cells(dgtMotivo.Index).Value
      Dim ativo = CBool(row.Cells(dgtAtivo.Index).Value)

      ' New rows log a creation. Saved rows log at most one edit entry, joining a text change and
      ' an active change with "; ".
      If motivo.IsNew Then
        lLogs.Add(New Log(logKeyAdd, Now, UserSession.Get.Nome, "'" & texto & "' criado por '" & UserSession.Get.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & "."))
      Else
        Dim lLogAlterate As New List(Of String)

        If motivo.Texto <> texto Then lLogAlterate.Add("'" & motivo.Texto & "' alterado para '" & texto & "' por '" & UserSession.Get.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & ".")
        If motivo.Ativo <> ativo Then lLogAlterate.Add("'" & texto & "' " & If(ativo, "ativado", "desativado") & " por '" & UserSession.Get.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & ".")
        If lLogAlterate.Any Then lLogs.Add(New Log(logKeyEdit, Now, UserSession.Get.Nome, String.Join("; ", lLogAlterate)))
      End If

      ' Cell values are copied into the tag only after the comparison above, which needs the old
      ' values.
      motivo.Ativo = ativo
      motivo.Texto = CStr(texto)
    Next

    Save()
  End Sub

  Private Sub Save()
    ' Passes the tags of all rows, including unchanged ones, then writes the collected logs and
    ' closes the form.
    QuestionarioService.Save(DG.GetTags(Of MotivoCancelamento))
    For Each log In lLogs
      LogService.Save(log)
    Next
    Me.Close()
    Me.Dispose()
  End Sub

  Private Sub btAdd_Click(sender As Object, e As System.EventArgs) Handles btAdd.Click
    ' The new row starts active with empty text and is moved to the top so it is visible.
    DG.Rows.Add(True, "")
    DG.LastRow.Tag = New MotivoCancelamento With {.Ativo = True}
    DG.MoveRow(DG.LastRow.Index, 0)
  End Sub
  Private Sub btLog_Click(sender As Object, e As EventArgs) Handles btLog.Click
    Using JAuditor As New JLogViewer
      ' Shows only the add, remove and edit entries under this menu's key.
      JAuditor.Populate(LogId.MenuMotivosLog, {LogId.AdicionarMotivosLog, LogId.RemoverMotivosLog, LogId.AlterarMotivosLog}.ToList)
      JAuditor.ShowDialog()
    End Using
  End Sub

  Private Sub DG_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG.CellClick
    If Not DG.SkipCellClick(e) Then
      Dim motivo = DirectCast(DG.Rows(e.RowIndex).Tag, MotivoCancelamento)
      ' For the official "Outro" record, this lists the free texts grouped by key.
      If e.ColumnIndex = dgtUsed.Index AndAlso motivo.Oficial AndAlso motivo.Texto = "Outro" Then 'busca motivos do tipo 'Outro' indicados
        Dim lMotivos = AtividadeService.GetMotivos(motivo.Id)

        Dim lMsgs = New List(Of String)
        For Each modeloNPlanosKvp In lMotivos
          ' A key of 5 gives the heading "Plano de 5/6", followed by its texts and a blank line.
          lMsgs.Add(String.Format("Plano de {0}/{1}", modeloNPlanosKvp.Key, modeloNPlanosKvp.Key + 1))
          modeloNPlanosKvp.Value.ForEach(Sub(x) lMsgs.Add(x))
          lMsgs.Add("")
        Next

        If lMsgs.Any Then
          MyMsgBig.W(String.Join(Environment.NewLine, lMsgs), "Motivos do tipo 'Outro' indicados", "OutrosMotivos.txt")
        End If

      Else

        ' New rows are edited inline, so the dialog is offered only for saved non-official rows.
        If e.ColumnIndex = dgtEdit.Index AndAlso Not motivo.Oficial AndAlso Not motivo.IsNew Then 'alterar
          Using JConfirmar As New JConfirmarAlteracoesMotivo
            JConfirmar.Populate(motivo.Texto, AddressOf RecebeNovoTexto)
            JConfirmar.ShowDialog()
          End Using

        ElseIf e.ColumnIndex = dgtDelete.Index AndAlso Not motivo.Oficial Then 'delete
          ' A new row was never saved, so it is dropped without a service call or a log.
          If motivo.IsNew Then
            DG.Rows.Remove(DG.Rows(e.RowIndex))
            Return

          Else

            ' A record still in use cannot be deleted. Otherwise DeleteMotivo runs only if the
            ' user confirms.
            If AtividadeService.CheckMotivoEmUso(motivo.Id) Then
              MyMsg.W("O motivo '" & motivo.Texto & "' encontra-se em uso, pelo que não pode ser eliminado.")
              Return
            End If

            MyMsg.YN(String.Format("O motivo '{0}' vai ser eliminado.{1}Prosseguir com a operação?", motivo.Texto, Environment.NewLine), AddressOf DeleteMotivo)
          End If
        End If
      End If
    End If
  End Sub

  Private Sub DeleteMotivo()
    ' The row is removed only after the service delete and its log have been done.
    Dim motivo = DirectCast(DG.CurrentRow.Tag, MotivoCancelamento)
    QuestionarioService.DeleteMotivoById(motivo.Id)

    Dim logKey = LogHelper.BuildKey(LogId.MenuMotivosLog, LogId.RemoverMotivosLog)
    LogService.Save(New Log(logKey, Now, UserSession.Get.Nome, "Motivo '" & motivo.Texto & "' removido por '" & UserSession.Get.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & "."))

    DG.Rows.Remove(DG.CurrentRow)
  End Sub

  Private Sub RecebeNovoTexto(txt As String)
    Dim motivo = DirectCast(DG.CurrentRow.Tag, MotivoCancelamento)
    ' The message is built before Texto is overwritten, so it keeps the old text.
    Dim logStr = "'" & motivo.Texto & "' alterado para '" & txt & "' por '" & UserSession.Get.Nome & "' a " & Now.Date.To_ddmmyyyy_ZeroPadded & "."
    motivo.Texto = txt
    ' The tag is replaced by the object that Save returns, so later clicks use the saved state.
    DG.CurrentRow.Tag = QuestionarioService.Save(motivo)
    DG.CurrentRow.Cells(dgtMotivo.Index).Value = txt
    LogService.Save(New Log(LogHelper.BuildKey(LogId.MenuMotivosLog, LogId.AlterarMotivosLog), Now, UserSession.Get.Nome, logStr))
  End Sub

End Class
