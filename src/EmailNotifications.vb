Imports System.Web.Security
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores

''' <summary>
''' The e-mail notices of the proposals: to the approvers and validators when a proposal is submitted,
''' to the proponent when it is approved, returned or cancelled, and the daily reminder of the
''' pending approvals and validations (Run). Sent with the school's SMTP settings, only for a plan
''' that sends notifications (EnviarNotificacoes).
''' </summary>
Public Module EmailNotifications

    Public Sub NotificaSubmissao(atv As Atividade)
        Dim estruturas = atv.Estrutura()
        Dim validadores = PAAServices.Estruturas.EstruturaService.Get(atv.AnoLetivo).
            Where(Function(e) estruturas.Contains(e.Id)).Select(Function(e) e.IDUtilizador)
        Envia(atv.IDPlanoAnual, ComPerfil(Perfil.Aprovador).Concat(validadores),
              "Proposta submetida: " & atv.Nome(),
              "A proposta """ & atv.Nome() & """ (n.º " & atv.Numero & "), de " & atv.NomeUtilizador & ", foi submetida e aguarda decisão.")
    End Sub

    Public Sub NotificaAprovacao(atv As Atividade)
        Envia(atv.IDPlanoAnual, {atv.IDUtilizador}, "Atividade aprovada: " & atv.Nome(),
              "A sua proposta """ & atv.Nome() & """ (n.º " & atv.Numero & ") foi aprovada.")
    End Sub

    Public Sub NotificaDevolocao(atv As Atividade)
        Envia(atv.IDPlanoAnual, {atv.IDUtilizador}, "Proposta devolvida: " & atv.Nome(),
              "A sua proposta """ & atv.Nome() & """ (n.º " & atv.Numero & ") foi devolvida." & vbCrLf & "Motivo: " & atv.MotivoDevolucaoText)
    End Sub

    Public Sub NotificaCancelar(atv As Atividade)
        Dim motivo = PAAServices.Questionarios.QuestionarioService.GetMotivos(True).FirstOrDefault(Function(m) m.Id = atv.IDMotivoCancelamento)
        Envia(atv.IDPlanoAnual, {atv.IDUtilizador}, "Atividade cancelada: " & atv.Nome(),
              "A atividade """ & atv.Nome() & """ (n.º " & atv.Numero & ") foi cancelada." & vbCrLf &
              "Motivo: " & If(motivo Is Nothing, "", motivo.Texto & " ") & atv.MotivoCacelamentoText)
    End Sub

    ''' <summary>The daily reminder of the current school year: proposals to approve, to each approver; to validate, to each validator.</summary>
    Public Sub Run()
        Dim ano = If(Now.Month >= 9, Now.Year, Now.Year - 1)
        Dim plano = PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(ano)
        If plano Is Nothing Then Return

        Dim porAprovar = AtividadeService.CheckDataToBeAproved(ano)
        If porAprovar > 0 Then
            Envia(plano.Id, ComPerfil(Perfil.Aprovador), "Propostas por aprovar",
                  "Existem " & porAprovar & " proposta(s) por aprovar no plano " & plano.Nome & ".")
        End If
        For Each idValidador In PAAServices.Estruturas.EstruturaService.Get(ano).Select(Function(e) e.IDUtilizador).Distinct()
            Dim porValidar = AtividadeService.CheckDataToBeValidated(ano, idValidador)
            If porValidar > 0 Then
                Envia(plano.Id, {idValidador}, "Propostas por validar",
                      "Existem " & porValidar & " proposta(s) por validar no plano " & plano.Nome & ".")
            End If
        Next
    End Sub

    Private Function ComPerfil(p As Perfil) As IEnumerable(Of Integer)
        Return PerfisUtilizadores.Get().Where(Function(u) u.Perfis.Any(Function(x) x.ID = p.ID)).Select(Function(u) CInt(u.IDUtilizador))
    End Function

    ''' <summary>Sends to the users' e-mail addresses (those that have one) when the plan sends notifications.</summary>
    Private Sub Envia(idPlano As Integer, idsUtilizadores As IEnumerable(Of Integer), assunto As String, corpo As String)
        Dim plano = PAAServices.PlanosAnuais.PlanoAnualService.Get(idPlano)
        If plano Is Nothing OrElse Not plano.EnviarNotificacoes Then Return

        Dim enderecos = idsUtilizadores.Distinct().
            Select(Function(id) Membership.GetUser(CObj(id), False)).
            Where(Function(u) u IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(u.Email)).
            Select(Function(u) u.Email).Distinct().ToArray()
        If enderecos.Length = 0 Then Return

        Dim escola = PAAServices.DadosEscola.DadosEscolaService.Get()
        Dim enviador As New PAAServices.Email.EmailService()
        enviador.Send(escola.SMTP, escola.LoginSMTP, escola.PasswSMTP, CInt(Val(escola.PortaSMTP)), escola.SMTPEnableSSL, assunto, corpo, enderecos)
    End Sub

End Module
