' Recovers the previous school year's plan into the year given to Populate. After the user
' confirms, a simple recovery copies objectives, structures and teams, then logs and closes. A
' full recovery first needs a configured calendar, then opens JConfigPeriodosEquivalencia. Its
' callback, FinalizaRecuperacao, recovers the activities with the chosen period mapping, logs and
' closes. Both paths finish by passing a key to the caller's refresh callback.
Imports System.Linq
Imports PAAServices.Atividades
Imports PAAServices.Equipas
Imports PAAServices.Estruturas
Imports PAAServices.Momentos
Imports PAAServices.PlanosAnuais

Public Class JRecuperacao
    Inherits InovarMais.Core.Web.FormBase

    ''' <summary>
    ''' Set by Populate, which must run before Guardar is clicked.
    ''' </summary>
    Private myAnoLetivo As Integer
    ''' <summary>
    ''' Caller's refresh callback, invoked once with the recovered key after the form closes.
    ''' </summary>
    Private refreshAct As Action(Of String)

    Public Sub Populate(ano As Integer, actionOnRecover As Action(Of String))
        myAnoLetivo = ano
        refreshAct = actionOnRecover

        ' Full cloning is blocked when the year already has activities.
        If AtividadeService.HasAtividades(myAnoLetivo) Then
            rbtCompleta.Enabled = False
            rbtCompleta.Text = "Clonar o plano (funcionalidade desabilitada por já existirem atividades para o plano)"
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Dim base As String
        base = "de objetivos, estruturas e equipas"
        If rbtCompleta.Checked Then base = "total do plano anterior"

        ' Recupera runs only if the user answers yes.
        MyMsg.YN("Deseja prosseguir com a recuperação " + base + "?", AddressOf Recupera)
    End Sub

    Private Sub Recupera()
        Dim tipo As String = "completa"
        Dim msgLog = LogHelper.BuildKey(LogId.MenuEstruturasLog, LogId.RecuperacaoEstruturas)

        If rbtSimples.Checked Then ' Recuperacao parcial
            PlanoAnualService.RecoverObjetivosPAAnterior(myAnoLetivo)
            EstruturaService.RecoverEstruturasAnoAnterior(myAnoLetivo, msgLog, UserSession.Get().Nome)
            EquipasService.RestoreEquipasAnoAnterior(myAnoLetivo)

            tipo = "simples"
        End If

        ' Recuperacao completa
        Dim key As String = ""
        ' The full path returns early, so logging and closing wait for the equivalence dialog's
        ' callback.
        If rbtCompleta.Checked Then
            RecuperacaoCompleta()
            Return
        End If

        ' For year 2023 the message reads '2023/2024'.
        PAAServices.Log.LogService.Save(New PAAServices.Log.Log(LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.RecuperacaoPlano), Now, UserSession.Get().Nome, "Plano para o ano letivo de '" & myAnoLetivo & "/" & (myAnoLetivo + 1) & "' recuperado (" & tipo & ") do plano anterior por " & UserSession.Get().Nome))

        Me.Close()
        Me.Dispose()

        ' On the simple path the key is still "".
        refreshAct(key)
    End Sub

    Private Sub RecuperacaoCompleta()
        ' Valida calendário definido, caso contrário aparece msg
        Dim ms = MomentosService.Get(myAnoLetivo)
        ' Without calendar moments, a warning is shown and nothing is recovered.
        If Not ms.Any() Then
            MyMsg.W("Não existe um calendário escolar configurado para este ano letivo." + Environment.NewLine +
                    "Para poder clonar o plano anterior deverá configurá-lo, em [Área de Configurações » Universo escolar], por sincronização com o Inovar Alunos ou por recurso ao ícone do calendário.")
        Else
            Dim myJanelaEquivalencias = New JConfigPeriodosEquivalencia()
            myJanelaEquivalencias.Populate(myAnoLetivo, AddressOf FinalizaRecuperacao)
            myJanelaEquivalencias.ShowDialog()
        End If
    End Sub

    Private Sub FinalizaRecuperacao(dEq As Dictionary(Of Integer, Integer))
        Dim msgLog = LogHelper.BuildKey(LogId.MenuEstruturasLog, LogId.RecuperacaoEstruturas)
        ' dEq is the period mapping chosen in the equivalence dialog. The AppSession flags are
        ' passed alongside it, and the call's result becomes the key sent to the refresh callback.
        Dim key = AtividadeService.RecuperaAtividades(myAnoLetivo, AppSession.temAluno, AppSession.temProfissional,
                                      AppSession.temRecorrente, AppSession.temEFA, msgLog, UserSession.Get().Nome, dEq)

        PAAServices.Log.LogService.Save(New PAAServices.Log.Log(LogHelper.BuildKey(LogId.MenuPlanoLog, LogId.RecuperacaoPlano), Now, UserSession.Get().Nome, "Plano para o ano letivo de '" & myAnoLetivo & "/" & (myAnoLetivo + 1) & "' recuperado (completa) do plano anterior por " & UserSession.Get().Nome))

        Me.Close()
        Me.Dispose()

        refreshAct(key)
    End Sub
End Class
