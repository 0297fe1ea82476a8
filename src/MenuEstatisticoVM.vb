' Loads the activities used for statistical analysis and filters them on demand. The constructor
' loads the session school year's activities once: every activity for the approver profile, only
' published ones otherwise. It also loads month names and a user ID-to-name map, and presets a
' school filter for coordinators. Callers read or replace the filter dictionary, which maps
' question IDs (or the two special keys) to chosen values. GetAwesomeData applies those filters to
' a deep copy, with GetFilterType choosing exact or substring matching, and GetDataSource supplies
' combo choices. Column visibility is saved per control and per user.
Imports System.Collections.Generic
Imports System.Data
Imports Gizmox.WebGUI.Common
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Forms.Extended
Imports Gizmox.WebGUI.Forms.Professional
Imports Gizmox.WebGUI.Forms.Themes
Imports System.Linq
Imports InovarMais.Core
Imports InovarMais.Core.Extensions.Collections
Imports ServiceStack
Imports PAAServices
Imports PAAServices.Atividades 

Public Class MenuEstatisticoVM
    ''' <summary>
    ''' Key that GetAwesomeData matches by substring against user names instead of by answer type.
    ''' </summary>
    Public Const FiltroNomeProponenteKey As String = "1de58a18-0f3b-41dc-bd10-334743058e94"
    ''' <summary>
    ''' Key whose first and last values GetAwesomeData reads as an inclusive creation-date range.
    ''' </summary>
    Public Const FiltroDataCriacaoEntreDatasKey As String = "61ac7ad0-a630-4eaf-880c-670ced8e4283"

    Private lDados As New List(Of Atividade)

    Private hMeses As Dictionary(Of Integer, String)

    Private hashNomesUtilizadores As Dictionary(Of Integer, String)

    ''' <summary>
    ''' List shares Combo's value, so the two can never be told apart in a comparison.
    ''' </summary>
    Enum FilterType
        Combo
        Text
        List = Combo
    End Enum

    Public Sub New()
        hMeses = Utils.HashMeses()
        hashNomesUtilizadores = PAAServices.Utilizadores.UtilizadorService.Get().ToDictionary(Function(k) k.ID, Function(v) v.Nome)

        If UserSession.get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Aprovador.ID Then
            lDados = PAAServices.Atividades.AtividadeService.GetAllData(UserSession.get.AnoLetivo, True)
        Else
            lDados = PAAServices.Atividades.AtividadeService.GetAllDataPublicada(UserSession.get.AnoLetivo, True)
        End If

        ' The filtros initializer runs before this body even though it is declared below, so the
        ' coordinator's school name can be stored here. Item adds the key or replaces an existing
        ' one.
        If UserSession.get.IDEscolaCoordenador <> 0 Then
            Dim escola = PAAServices.Escolas.EscolaService.GetEscolaCoordenador(UserSession.get.IDEscolaCoordenador)
            filtros.Item(PAAServices.Questionarios.Proposta.Escolas) = New String() {escola.Nome}.ToList
        End If
    End Sub

    Private filtros As New Dictionary(Of String, List(Of String))

    Public Function GetFilters() As Dictionary(Of String, List(Of String))
        Return filtros
    End Function

    ''' <summary>
    ''' Keeps the caller's dictionary itself, so later edits to it change what GetAwesomeData
    ''' filters.
    ''' </summary>
    Public Sub SetFilters(f As Dictionary(Of String, List(Of String)))
        filtros = f
    End Sub

    Public Function GetColumnsHash() As List(Of Questionarios.Pergunta)
        Return Questionarios.AnalysisHelper.GetAnalysisQuestionary(UserSession.get.AnoLetivo)
    End Function

    Public Function GetHashMeses() As Dictionary(Of Integer, String)
        Return hMeses
    End Function

    Public Function GetHashUsers() As Dictionary(Of Integer, String)
        Return hashNomesUtilizadores
    End Function


    Public Function GetColumnsVisibility(ctrlName As String) As Dictionary(Of String, Boolean)
        Dim visibleColumns = PAAServices.ObjectPressister.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(ctrlName))
        ' A missing or unreadable preference yields an empty dictionary, so callers need not check
        ' for Nothing.
        visibleColumns = If(visibleColumns Is Nothing, New Dictionary(Of String, Boolean), visibleColumns)
        Return visibleColumns
    End Function

    Public Sub SetColumnsVisibility(columnsVisibility As Dictionary(Of String, Boolean), ctrlName As String)
        PAAServices.ObjectPressister.SerializeModel(Of Dictionary(Of String, Boolean))(columnsVisibility, GetKeyPreferencias(ctrlName))

    End Sub
    Private Function GetKeyPreferencias(name As String) As String
        ' For control "grid" and user 5 this gives
        ' "PreferenciasVisibilidadeColunasAnalisePropostas#grid#5", so each user keeps separate
        ' settings per control.
        Return "{0}#{1}#{2}".FormatWith("PreferenciasVisibilidadeColunasAnalisePropostas", name, UserSession.get.IDUtilizador)
    End Function

    Public Function GetAwesomeData() As List(Of Atividade)
        ' Filtering works on a deep copy, so RemoveAll never shrinks lDados and each call starts
        ' from the full set.
        Dim Dados = lDados.DeepClone()

        For Each filter As KeyValuePair(Of String, List(Of String)) In filtros

            'Se nao tivermos nenhum valor para usar no filtro, ignoramos o filtro
            If filter.Value.Count > 0 AndAlso filter.Value.First = "" Then
                Continue For
            End If
            ' The check above skips only lists whose first value is empty; empty lists are skipped
            ' here.
            If filter.Value.Count = 0 Then
                Continue For
            End If
            If filter.Key = FiltroDataCriacaoEntreDatasKey Then
                If filter.Value.Count > 0 Then
                    ' Activities without a creation date cannot be compared, so they are dropped
                    ' first.
                    Dados.RemoveAll(Function(x) x.CreatedOn Is Nothing)
                End If
                ' Bounds are inclusive. With a single value, first and last are the same date, so
                ' only activities created at exactly that moment remain.
                Dados.RemoveAll(Function(x) x.CreatedOn < CDate(filter.Value.First) OrElse x.CreatedOn > CDate(filter.Value.Last))
            Else
                ' Every non-date filter, including the name filter, first requires at least one
                ' answer for the key.
                Dados.RemoveAll(Function(x) Not x.GetAnalysisData(True).ContainsKey(filter.Key))
                Dados.RemoveAll(Function(x) Not x.GetAnalysisData(True).Item(filter.Key).Any)
                If filter.Key = FiltroNomeProponenteKey Then
                    Dim ListaUtilizadores = PAAServices.Utilizadores.UtilizadorService.Get
                    Dim idsUtilizadoresValidos = ListaUtilizadores.Where(Function(X) X.Nome.StripAccents.ToUpper.Contains(filter.Value.First.StripAccents.ToUpper)).Select(Function(f) f.ID).Distinct
                    ' Only the first value is used. An activity stays if its user ID belongs to a
                    ' matching user or its stored name contains the text, ignoring case and
                    ' accents.
                    Dados.RemoveAll(Function(x) Not idsUtilizadoresValidos.Contains(x.IDUtilizador) AndAlso Not x.NomeUtilizador.StripAccents.ToUpper.Contains(filter.Value.First.StripAccents.ToUpper))
                    Continue For
                End If
                ' Text filters lower-case and strip accents from both sides, then keep an activity
                ' if any answer contains any filter value.
                Dim FilterType = GetFilterType(filter.Key)
                ' Combo keeps an activity if at least one answer text equals a selected value
                ' exactly, including case.
                If FilterType = FilterType.Combo Then
                    'Combo
                    Dados.RemoveAll(Function(x) x.GetAnalysisData(True).Try(filter.Key, New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)).Select(Function(f) f.ValorText).Intersect(filter.Value).Count = 0)
                ElseIf FilterType = FilterType.Text Then
                    'TextBox
                    Dados.RemoveAll(Function(t) Not t.GetAnalysisData(True).Try(filter.Key, New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta)).Select(Function(x) x.ValorText.ToLower.StripAccents).Where(Function(s) s.ContainsAny(filter.Value.Select(Function(x) x.ToLower.StripAccents).ToArray)).Any)
                End If


            End If
        Next
        ' Each call overwrites the list that chart code reads from the session.
        UserSession.get.listaAtividadesParaGraficos = Dados
        Return Dados
    End Function

    Public Function DaDatas(a As Atividade) As String
        Dim ano = a.AnoLetivo
        ' Periodo 0 means all three terms. Terms 1, 2 and 3 cover months 9–12, 1–3 and 4–7, so
        ' month 8 never appears.
        Dim periodos = If(a.Periodo() = 0, {1, 2, 3}, {a.Periodo()})
        Dim listaAuxMeses As New Dictionary(Of Integer, List(Of Integer))
        listaAuxMeses.Item(1) = New List(Of Integer) From {9, 10, 11, 12}
        listaAuxMeses.Item(2) = New List(Of Integer) From {1, 2, 3}
        listaAuxMeses.Item(3) = New List(Of Integer) From {4, 5, 6, 7}
        Dim nomesMeses = Utils.HashMeses()

        Dim strings As New List(Of String)
        For Each t In periodos
            Dim s As String = t & ".º Periodo "
            Dim meses = listaAuxMeses.Item(t)
            ' Month order follows the term's list. For Periodo 2, Meses {3,1} and dates on the
            ' 15th of January and 2nd of March, this gives "2.º Periodo" plus month 1's name "15",
            ' then month 3's name "2".
            For Each m In meses.Intersect(a.Meses.Select(Function(x) x))
                s &= nomesMeses.Item(m) & " "
                Dim dias As New List(Of Integer)
                For Each d In a.Datas
                    ' Only the first 10 characters are parsed, and days are grouped by month
                    ' alone, ignoring year.
                    Dim oData As Date = CDate(d.Substring(0, 10))
                    If m = oData.Month Then
                        dias.Add(oData.Day)
                    End If
                Next
                s &= String.Join(",", dias) & " "

            Next
            strings.Add(s)
        Next
        Return String.Join(vbCrLf, strings)
    End Function
    Public Function GetDataSource(id As String, texto As String) As DataTable
        Dim namesOTextList As New List(Of String)
        ' Choices come from all loaded activities, not the filtered ones.
        For Each x In (From l In lDados Select l.GetAnalysisData(True).Try(id, New List(Of PAAServices.Questionarios.PerguntaComRespostas.Resposta))).ToList
            For Each o In (From t In x Select t.ValorText).Distinct
                If Not namesOTextList.Contains(o) Then
                    namesOTextList.Add(o)
                End If
            Next
        Next
        Dim dt As New DataTable
        dt.SetStructure(Of String, String)()
        ' The placeholder row has an empty value, which GetAwesomeData treats as no filter.
        dt.Rows.Add("", "<" & texto & ">")

        namesOTextList.Sort()
        For Each s In namesOTextList
            dt.Rows.Add(s, s)
        Next
        Return dt

    End Function

    Public Function GetFilterType(id As String) As FilterType
        ' This key is always a combo and is decided without loading the questionnaire.
        If id = "0cccd7e6-c9b0-40f7-a40f-cce2657b62be" Then
            Return FilterType.Combo
        End If
        Dim l = GetColumnsHash()
        If (New List(Of String) From {
            PAAServices.Questionarios.Proposta.Datas
        }).Contains(id) Then
            Return FilterType.Text
        End If

        ' The ID must exist in the questionnaire; otherwise Find returns Nothing and reading
        ' TipoDeResposta throws.
        If l.Find(Function(x) x.ID = id).TipoDeResposta = Questionarios.TipoDeResposta.TextBox Then
            Return FilterType.Text
        Else
            Return FilterType.Combo
        End If
    End Function

End Class
