' Loads the school year's activities once at construction and serves a filtered analysis view of
' them, together with month and user-name lookups. Callers set a map of filter keys to values, and
' then GetAwesomeData applies each filter in turn to a deep copy and stores the result in the
' session for charts. GetDataSource builds the combo options for one question, and GetFilterType
' decides whether a key is filtered by exact match or by substring. Column visibility preferences
' are persisted per control and per user.
Imports PAAServices
Imports InovarMais.Core.Extensions.Collections
Imports ServiceStack

Public Class MenuEstatisticoProponenteVM

    ''' <summary>
    ''' Unfiltered base list. GetAwesomeData works only on a deep clone, so this list keeps every
    ''' loaded activity, and GetDataSource offers options drawn from all of them regardless of the
    ''' active filters.
    ''' </summary>
    Private lDados As New List(Of Atividades.Atividade)

    Private hMeses As Dictionary(Of Integer, String)
    Private hashNomesUtilizadores As Dictionary(Of Integer, String)
    Public Sub New()
        hMeses = Utils.HashMeses
        ' Maps user ID to name; ToDictionary throws if two users share an ID.
        hashNomesUtilizadores = Utilizadores.UtilizadorService.Get().ToDictionary(Function(k) k.ID, Function(v) v.Nome)
        ' The approver profile gets every activity of the year; other profiles get only published
        ' ones.
        If UserSession.Get.currentProfile.ID = Utilizadores.Perfil.Aprovador.ID Then
            lDados = Atividades.AtividadeService.GetAllData(UserSession.Get.AnoLetivo, True)
        Else
            lDados = Atividades.AtividadeService.GetAllDataPublicada(UserSession.Get.AnoLetivo, True)
        End If
        ' After this, only activities whose EstadoAtivade equals Suspensa remain.
        lDados.RemoveAll(Function(x) Not x.EstadoAtivade = Atividades.EstadoAtivade.Suspensa)

    End Sub

    ''' <summary>
    ''' Keys are question IDs or the two fixed keys handled in GetAwesomeData. A filter with an
    ''' empty list, or whose first value is "", is inactive.
    ''' </summary>
    Private filtros As New Dictionary(Of String, List(Of String))
    Public Function GetFilters() As Dictionary(Of String, List(Of String))
        Return filtros
    End Function

    Public Sub SetFilters(ByVal f As Dictionary(Of String, List(Of String)))
        filtros = f
    End Sub

    Public Function GetColumnsHash() As List(Of Questionarios.Pergunta)
        Return Questionarios.AnalysisHelper.GetAnalysisQuestionaryAutoAval(UserSession.Get.AnoLetivo)
    End Function

    Public Function GetHashMeses() As Dictionary(Of Integer, String)
        Return hMeses
    End Function

    Public Function GetHashUsers() As Dictionary(Of Integer, String)
        Return hashNomesUtilizadores
    End Function


    Public Function GetColumnsVisibility(ByVal ctrlName As String) As Dictionary(Of String, Boolean)
        ' A missing or unreadable preference becomes an empty dictionary, so callers never receive
        ' Nothing.
        Dim columnsVisibility = ObjectPressister.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(ctrlName))
        columnsVisibility = If(columnsVisibility Is Nothing, New Dictionary(Of String, Boolean), columnsVisibility)
        Return columnsVisibility
    End Function

    Public Sub SetColumnsVisibility(ByVal columnsVisibility As Dictionary(Of String, Boolean), ByVal ctrlName As String)
        ObjectPressister.SerializeModel(columnsVisibility, GetKeyPreferencias(ctrlName))
    End Sub

    Private Function GetKeyPreferencias(ByVal name As String) As String
        ' For ctrlName "grid1" and user 7 this yields
        ' "PreferenciasVisibilidadeColunasAnaliseProponente#grid1#7".
        Return "{0}#{1}#{2}".FormatWith("PreferenciasVisibilidadeColunasAnaliseProponente", name, UserSession.Get.IDUtilizador)
    End Function

    Public Function GetAwesomeData() As List(Of Atividades.Atividade)
        ' Each active filter removes items from the same copy, so the filters combine with AND.
        Dim D = lDados.DeepClone()

        For Each kvF In filtros
            ' A first value of "" matches the placeholder row that GetDataSource puts first, so
            ' selecting it disables the filter.
            If Not (kvF.Value.Count > 0 AndAlso kvF.Value.First = "") Then
                If kvF.Value.Count = 0 Then
                    Continue For
                End If
                ' Before any key-specific test, each active filter drops activities that have no
                ' answers, or no entry at all, for its key.
                D.RemoveAll(Function(x) Not x.GetAnalysisData(True).ContainsKey(kvF.Key))
                D.RemoveAll(Function(x) Not x.GetAnalysisData(True)(kvF.Key).Any)
                ' This key filters by user name using only the first value as the search term.
                If kvF.Key = "1de58a18-0f3b-41dc-bd10-334743058e94" Then
                    Dim _lIDUsers = Utilizadores.UtilizadorService.Get().
                    Where(Function(X) X.Nome.StripAccents.ToUpper.Contains(kvF.Value.First.StripAccents.ToUpper)).
                    Select(Function(f) f.ID).
                    Distinct
                    ' An activity stays if its owner's ID belongs to a user whose accent-stripped
                    ' name contains the term, or if its own NomeUtilizador contains it. Case and
                    ' accents are ignored on both sides.
                    D.RemoveAll(Function(x) Not _lIDUsers.Contains(x.IDUtilizador) AndAlso Not x.NomeUtilizador.StripAccents.ToUpper.Contains(kvF.Value.First.StripAccents.ToUpper))

                ElseIf kvF.Key = "61ac7ad0-a630-4eaf-880c-670ced8e4283" Then

                    If kvF.Value.Count > 0 Then
                        D.RemoveAll(Function(x) Not x.CreatedOn IsNot Nothing)
                    End If
                    ' Keeps activities whose CreatedOn lies between the first and last values,
                    ' inclusive. With a single value, First and Last are the same, so only an
                    ' exact match survives.
                    D.RemoveAll(Function(x) CDate(x.CreatedOn) < CDate(kvF.Value.First) OrElse CDate(x.CreatedOn) > CDate(kvF.Value.Last))
                Else
                    Select Case GetFilterType(kvF.Key)
                        Case FilterType.Combo
                            ' Combo filter: an activity stays if at least one answer's ValorText
                            ' equals a selected value exactly, with case and accents significant.
                            D.RemoveAll(Function(x)
                                            Dim dados = x.GetAnalysisData(True).Try(kvF.Key, New List(Of Questionarios.PerguntaComRespostas.Resposta))
                                            Return dados.Select(Function(f) f.ValorText).Intersect(kvF.Value).Count = 0
                                        End Function)

                        Case FilterType.Text

                            D.RemoveAll(Function(t)
                                            Dim dados = t.GetAnalysisData(True).Try(kvF.Key, New List(Of Questionarios.PerguntaComRespostas.Resposta))
                                            Dim valores = dados.Select(Function(x) x.ValorText.ToLower.StripAccents)
                                            ' An activity is removed if none of its answers
                                            ' contains any of the terms.
                                            Return Not valores.Where(Function(f) f.ContainsAny(kvF.Value.Select(Function(x) x.ToLower.StripAccents).ToArray)).Any()

                                        End Function)
                    End Select
                End If
            End If
        Next

        ' Each call overwrites the list that the charts read.
        UserSession.Get.listaAtividadesAvaliadasParaGraficos = D
        Return D
    End Function


    ''' <summary>
    ''' Builds one text line per period. Periodo 0 expands to all three periods. Months appear in
    ''' school-year order and only if they are in a.Meses. For period 1, with month 10 in Meses and
    ''' two date entries on days 3 and 17 of October, the line is "1.º Periodo " followed by the
    ''' month name and " 3,17 ".
    ''' </summary>
    Public Function DaDatas(ByVal a As Atividades.Atividade) As String
        Dim ano = a.AnoLetivo
        Dim periodos = If(a.Periodo = 0, {1, 2, 3}, {a.Periodo})


        Dim periodos_Meses As New Dictionary(Of Integer, List(Of Integer))
        periodos_Meses(1) = {9, 10, 11, 12}.ToList
        periodos_Meses(2) = {1, 2, 3}.ToList
        periodos_Meses(3) = {4, 5, 6, 7}.ToList

        Dim hMeses = Utils.HashMeses
        Dim ldatas As New List(Of String)

        For Each p In periodos

            Dim lMeses = periodos_Meses(p)
            Dim datas_a = p & ".º Periodo "

            For Each mes In lMeses.Intersect(a.Meses.Select(Function(x) x))
                datas_a += hMeses(mes) & " "

                Dim dias_mes As New List(Of Integer)
                For Each K In a.Datas
                    ' Only the month of each entry is compared, not its year. Each entry must
                    ' start with a 10-character date that CDate can parse.
                    Dim _Data = CDate(K.Substring(0, 10))
                    If mes = _Data.Month Then

                        dias_mes.Add(_Data.Day)
                    End If
                Next
                datas_a += String.Join(",", dias_mes) & " "

            Next

            ldatas.Add(datas_a)

        Next

        Return String.Join(vbNewLine, ldatas)


    End Function

    ''' <summary>
    ''' Collects the distinct ValorText answers for question id across all loaded activities and
    ''' sorts them. Row 0 has value "" and shows "&lt;texto&gt;" as a prompt.
    ''' </summary>
    Public Function GetDataSource(ByVal id As String, ByVal texto As String) As DataTable

        Dim l As New List(Of String)
        For Each respostas In lDados.Select(Function(atv) atv.GetAnalysisData(True).Try(id, New List(Of Questionarios.PerguntaComRespostas.Resposta))).ToList
            For Each _k In respostas.Select(Function(x) x.ValorText).Distinct
                If Not l.Contains(_k) Then
                    l.Add(_k)
                End If
            Next
        Next

        Dim D As New DataTable
        D.SetStructure(Of String, String)()


        D.Rows.Add("", "<" & texto & ">")
        l.Sort()
        For Each z In l
            D.Rows.Add(z, z)

        Next
        Return D

    End Function

    Public Enum FilterType
        Combo
        Text
    End Enum

    Public Function GetFilterType(ByVal id As String) As FilterType
        ' Fetches the questionnaire again on every call, and GetAwesomeData calls this once for
        ' each generic filter.
        Dim lNotText = GetColumnsHash()
        Dim ft As FilterType
        ' The Proposta.Datas key is always filtered as text. For any other key, id must match the
        ' ID or IDAssociacao of some question, because Find returns Nothing otherwise.
        If ({Questionarios.Proposta.Datas}.ToList).Contains(id) Then
            ft = FilterType.Text
        ElseIf lNotText.Find(Function(x) x.ID = id Or x.IDAssociacao = id).TipoDeResposta = Questionarios.TipoDeResposta.Área_de_Texto Then
            ft = FilterType.Text
        Else
            ft = FilterType.Combo
        End If
        Return ft
    End Function

End Class
