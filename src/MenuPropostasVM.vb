''' <summary>
''' Holds the activity lists behind the proposals menu and the actions taken on them. The
''' constructor loads every activity of the current plan once, trims the list to what the session's
''' profile may see, and builds a second list of others' activities where the user is a facilitator.
''' The setters store filter values that GetAwsomeData later combines with a state, an order and a
''' search text, returning the union of matches. The state-changing methods each apply commands to
''' an activity, save it, and then swap it into the cached list through AtualizaAtividade so later
''' queries see the new version.
''' </summary>
Public Class MenuPropostasVM
    Private lAtividades As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade) From {}
    Private lAtividadesDinamizador As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade) From {}

    Private hashNomesUtilizadores As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String) From {}

    Public Sub New()
        'Get Para carregar de início. As anteriores substituíram-se
        Dim lTudo = PAAServices.Atividades.AtividadeService.Get(UserSession.Get.currentPlano.Id)

        ' Both names now point to the same list object, so every RemoveAll on lAtividades below
        ' also shrinks lTudo.
        lAtividades = lTudo

        ' A deep clone, so the facilitator list is not affected by the profile filtering done on
        ' lAtividades. It keeps non-new activities whose Dinamizadores answers include the user's
        ' ID as a string, minus the user's own.
        lAtividadesDinamizador = lTudo.DeepClone
        lAtividadesDinamizador.RemoveAll(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Nova)
        lAtividadesDinamizador = lAtividadesDinamizador.Where(Function(x) x.Questionario.Item(PAAServices.Questionarios.Proposta.Dinamizadores).Select(Function(f) f.ID).Distinct.Contains(CStr(UserSession.Get.IDUtilizador))).ToList()
        lAtividadesDinamizador.RemoveAll(Function(x) x.IDUtilizador = UserSession.Get.IDUtilizador)

        ' Proponentes keep activities in state Nova; every other profile loses them.
        Select Case UserSession.Get.currentProfile.ID
            Case PAAServices.Utilizadores.Perfil.Proponente.ID
            Case Else
                lAtividades.RemoveAll(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Nova)
        End Select
        ' Proponente and Consulta then keep only activities they created themselves.
        Select Case UserSession.Get.currentProfile.ID
            Case PAAServices.Utilizadores.Perfil.Proponente.ID, PAAServices.Utilizadores.Perfil.Consulta.ID
                'Exception valida e permite-lhe ver todas
                lAtividades.RemoveAll(Function(x) x.IDUtilizador <> UserSession.Get.IDUtilizador)
        End Select

        'Filtra as disponiveis aos validadores, e só permite validar de atividades nas suas estruturas
        'e 'ver' as restantes
        If UserSession.Get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Validador.ID Then
            ' Structures of the current school year that this user validates; an activity is kept
            ' if any of its Estrutura answer IDs matches one of these structure IDs.
            Dim listaIDEstruturas = PAAServices.Estruturas.EstruturaService.Hash(UserSession.Get.AnoLetivo).Select(Function(x) x.Value).Where(Function(x) x.IDUtilizador = UserSession.Get.IDUtilizador)
            Dim listaIdGabinetes = (From gab In listaIDEstruturas Select gab.Id).Distinct

            lAtividades.RemoveAll(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Nova)
            lAtividades.RemoveAll(Function(x) Not listaIdGabinetes.Intersect(x.Questionario.Item(PAAServices.Questionarios.Proposta.Estrutura).Select(Function(f) CInt(f.ID))).Any)
        End If

        If UserSession.Get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Coordenador.ID Then
            ' Same rule as for validators, but matching the structures the user coordinates.
            Dim listaIDEstruturas = PAAServices.Estruturas.EstruturaService.Hash(UserSession.Get.AnoLetivo).Select(Function(x) x.Value).Where(Function(x) x.IDUtilizadorCoordenador = UserSession.Get.IDUtilizador)
            Dim listaIdGabinetes = (From gab In listaIDEstruturas Select gab.Id).Distinct

            lAtividades.RemoveAll(Function(x) x.EstadoAtivade = PAAServices.Atividades.EstadoAtivade.Nova)
            lAtividades.RemoveAll(Function(x) Not listaIdGabinetes.Intersect(x.Questionario.Item(PAAServices.Questionarios.Proposta.Estrutura).Select(Function(f) CInt(f.ID))).Any)
        End If

        ' Because lTudo is the same list as lAtividades, this loads analysis data only for the
        ' activities left after filtering.
        lTudo.ForEach(Sub(a)
                          a.GetAnalysisData(True)
                      End Sub)

        lAtividadesDinamizador.ForEach(Sub(a)
                                           a.GetAnalysisData(True)
                                       End Sub)
    End Sub

    Sub SetFiltroDates(inicio As Date, fim As Date)
        dataInicioFiltro = inicio
        dataFimFiltro = fim
    End Sub

    Sub SetPlurianual(ckb As Boolean)
        plurianuais = ckb
    End Sub

    Sub SetProponente(nome As String)
        nomeProponente = nome
    End Sub

    ''' <summary>
    ''' 1 January 1900 means "no date filter"; the date filter works only when both bounds differ
    ''' from it.
    ''' </summary>
    Private dataInicioFiltro As Date = New Date(1900, 1, 1)
    Private dataFimFiltro As Date = New Date(1900, 1, 1)
    Private plurianuais As Boolean = False
    Private nomeProponente As String = ""


    ''' <summary>
    ''' Each active filter adds matches on its own, so the result is their union. For example, with
    ''' plurianuais on and pesquisa "x", an activity is returned if it is plurianual or any analysis
    ''' answer contains "X". With no filter active, every cached activity passes. Duplicates are
    ''' removed, then the state filter and the ordering by Id are applied.
    ''' </summary>
    Function GetAwsomeData(estado As String, ordem As TipoOrdem, pesquisa As String) As List(Of PAAServices.Atividades.Atividade)
        Dim estadoAtivide As String = estado

        Dim listaUtilizadores = PAAServices.Utilizadores.UtilizadorService.Get()


        Dim lR As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade) From {}
        Dim colunas = GetColumnsHash()

        'Filtros de Data
        For Each ativi In lAtividades
            'Filtrar por Datas
            If dataInicioFiltro <> New Date(1900, 1, 1) And dataFimFiltro <> New Date(1900, 1, 1) Then
                For Each a In ativi.Datas
                    ' Only the first 10 characters are parsed, so any time part is ignored. An
                    ' activity is added once for each of its dates in range; Distinct later
                    ' collapses the repeats.
                    Dim dataString = a.Substring(0, 10)

                    'Ter em atenção as datoes sem hora definida, dá o dia anterior no bissexto...

                    Dim dt As Date
                    If IsDate(dataString) Then
                        dt = CDate(dataString)
                        If dt.IsBetween(dataInicioFiltro, dataFimFiltro) Then
                            lR.Add(ativi)
                        End If
                    End If
                Next
            End If

            If plurianuais Then
                If ativi.Plurianual Then
                    lR.Add(ativi)
                End If
            End If

            If nomeProponente <> "" Then
                ' The current name from the user list wins over the name stored on the activity.
                ' The match ignores case and accents.
                Dim _u = listaUtilizadores.Find(Function(x) x.ID = ativi.IDUtilizador)
                Dim nome_ = ativi.NomeUtilizador
                If _u IsNot Nothing Then
                    nome_ = _u.Nome
                End If
                If nome_.ToUpper.StripAccents.Contains(nomeProponente.ToUpper.StripAccents) Then
                    lR.Add(ativi)
                    ' A name match skips the text search for this activity, since it is already
                    ' included.
                    Continue For
                End If
            End If

            'Se tiver pesquisa_
            Dim lQ = colunas
            ' The search runs only over questions returned by GetColumnsHash, and compares
            ' ValorText without regard to case.
            If pesquisa.Trim <> "" Then
                For Each _q In lQ
                    If ativi.Questionario.ContainsKey(_q.ID) Then
                        Dim lR_ = ativi.Questionario.Item(_q.ID)
                        For Each _lrr In lR_
                            If _lrr.ValorText IsNot Nothing Then
                                If _lrr.ValorText.ToUpper.Contains(pesquisa.ToUpper) Then
                                    lR.Add(ativi)
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' Only when no filter at all is active is the activity added unconditionally.
            If pesquisa.Trim = "" AndAlso nomeProponente = "" AndAlso plurianuais = False AndAlso
                Not (dataInicioFiltro <> New Date(1900, 1, 1) And dataFimFiltro <> New Date(1900, 1, 1)) Then lR.Add(ativi)
        Next

        Dim lRR As List(Of PAAServices.Atividades.Atividade) = New List(Of PAAServices.Atividades.Atividade) From {}
        lRR.AddRange(lR.Distinct)

        ' The state is compared against the enum's description text, not its name; an empty string
        ' keeps all states.
        If estadoAtivide <> "" Then lRR.RemoveAll(Function(x) x.EstadoAtivade.GetDescription <> estadoAtivide)

        Select Case ordem
            Case TipoOrdem.idDesc
                Return lRR.OrderByDescending(Function(x) x.Id).ToList
            Case Else
                Return lRR.OrderBy(Function(x) x.Id).ToList
        End Select
    End Function

    ''' <summary>
    ''' Returns the cached list itself, so callers changing it change this object's state.
    ''' </summary>
    Function GetAwsomeDinamizadoresData() As List(Of PAAServices.Atividades.Atividade)
        Return lAtividadesDinamizador
    End Function


    ''' <summary>
    ''' Adds the student response count to the number of non-student participant evaluations.
    ''' </summary>
    Function GetNumeroDeRespostas(idAtiv As Integer) As Integer
        Dim _resps = PAAServices.Atividades.StudentResponseService.GetResponseNumber(idAtiv)

        Dim _avals = PAAServices.Atividades.AvaliacaoParticipanteNaoAlunoService.GetAvaliacoesDaAtividade(idAtiv)

        Return _resps + _avals.Count
    End Function


    Function GetVisibilidade(nome As String) As Dictionary(Of String, Boolean)
        ' Preferences are stored per column-set name and per user; when nothing is stored an empty
        ' dictionary is returned instead of Nothing.
        Dim vs = PAAServices.ObjectPressister.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(nome))
        If vs Is Nothing Then vs = New Dictionary(Of String, Boolean)
        Return vs
    End Function

    Sub SaveVisibilidade(ByVal lV As Dictionary(Of String, Boolean), nome As String)
        PAAServices.ObjectPressister.SerializeModel(lV, GetKeyPreferencias(nome))
    End Sub

    Private Function GetKeyPreferencias(name) As String
        ' Key is "PreferenciasVisibilidadeColunas#<name>#<user ID>", shared by the load and save
        ' methods.
        Return "{0}#{1}#{2}".FormatWith("PreferenciasVisibilidadeColunas", name, UserSession.Get.IDUtilizador)
    End Function

    ''' <summary>
    ''' Only Proponentes can create activities, and only while the plan of the current school year
    ''' accepts proposals.
    ''' </summary>
    Function PodeCriarAtividades() As Boolean
        Return (UserSession.Get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Proponente.ID) AndAlso (PAAServices.PlanosAnuais.PlanoAnualService.GetByAnoLetivo(UserSession.Get.AnoLetivo).AceitaPropostas)
    End Function

    ''' <summary>
    ''' Returns the analysis questionnaire's questions in reverse order, for example A, B, C becomes
    ''' C, B, A.
    ''' </summary>
    Function GetColumnsHash() As List(Of PAAServices.Questionarios.Pergunta)
        Dim lBase As List(Of PAAServices.Questionarios.Pergunta) = PAAServices.Questionarios.AnalysisHelper.GetAnalysisQuestionary(UserSession.Get.AnoLetivo)
        Dim lInversa = New List(Of PAAServices.Questionarios.Pergunta)
        For i = lBase.Count - 1 To 0 Step -1
            lInversa.Add(lBase.Item(i))
        Next
        Return lInversa
    End Function

    Sub RemoveAtividade(ByVal atv As PAAServices.Atividades.Atividade)
        ' Removed from the cache before the delete command is applied and saved, so it disappears
        ' from later queries.
        lAtividades.Remove(atv)

        atv.Apply(New PAAServices.Atividades.DeleteCommand(UserSession.Get.Nome, Now))
        PAAServices.Atividades.AtividadeService.Save(atv)
    End Sub

    Sub AtualizaAtividade(ByVal atv As PAAServices.Atividades.Atividade)
        ' Replaces by Id rather than by reference, since the saved activity may be a different
        ' object from the cached one. The new version goes to the end of the list; GetAwsomeData
        ' sorts anyway.
        Dim oldA As PAAServices.Atividades.Atividade = lAtividades.FirstOrDefault(Function(x) x.Id = atv.Id)
        If oldA IsNot Nothing Then
            lAtividades.Remove(oldA)
        End If

        lAtividades.Add(atv)

        atv.GetAnalysisData(True)
    End Sub

    Sub PublicaAtividade(atv As PAAServices.Atividades.Atividade)
        ' Toggles publication, so calling it twice unpublishes.
        atv.Publicado = Not atv.Publicado

        PAAServices.Atividades.AtividadeService.Save(atv)

        AtualizaAtividade(atv)
    End Sub

    Sub LockAtividade(atv As PAAServices.Atividades.Atividade)
        atv.Apply(New PAAServices.Atividades.LockCommand(UserSession.Get.Nome, Now))
        PAAServices.Atividades.AtividadeService.Save(atv)

        AtualizaAtividade(atv)
    End Sub

    Sub ReverteEstadoParaAprovado(atv As PAAServices.Atividades.Atividade)
        atv.Apply(New PAAServices.Atividades.ChangeStateCommand(UserSession.Get.Nome, Now, PAAServices.Atividades.EstadoAtivade.Aprovada))
        PAAServices.Atividades.AtividadeService.Save(atv)

        AtualizaAtividade(atv)
    End Sub

    Sub ValidaAtividade(atv As PAAServices.Atividades.Atividade)
        atv.Apply(New PAAServices.Atividades.ChangeStateCommand(UserSession.Get.Nome, Now, PAAServices.Atividades.EstadoAtivade.Validada))
        PAAServices.Atividades.AtividadeService.Save(atv)

        AtualizaAtividade(atv)
    End Sub

    Sub AprovaAtividade(atv As PAAServices.Atividades.Atividade, ckOp As Boolean)
        ' Both commands are applied before a single save, and the notification is sent only after
        ' the save and the cache update.
        atv.Apply(New PAAServices.Atividades.ChangeStateCommand(UserSession.Get.Nome, Now, PAAServices.Atividades.EstadoAtivade.Aprovada))

        ' Aprovar implica removar a decisão
        atv.Apply(New PAAServices.Atividades.ApplyPlurianual(UserSession.Get.Nome, Now, ckOp))

        PAAServices.Atividades.AtividadeService.Save(atv)

        AtualizaAtividade(atv)

        EmailNotifications.NotificaAprovacao(atv)
    End Sub
End Class
