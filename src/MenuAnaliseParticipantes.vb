' Builds the participant-analysis screen. A view model loads every activity with its responses for
' the session's school year, keeps a set of filters keyed by question ID, and returns the
' activities whose answers match those filters. The approver profile loads all data, and any other
' profile loads only published data. Populate clears the panel and stops if no school year is
' selected. Otherwise it creates one view model and passes that same instance to both
' filter-related controls, so they work on the same data and filters.
Imports Gizmox.WebGUI.Forms
Imports System.Drawing

Imports InovarMais.Core.Extensions
Imports InovarMais.Core.Extensions.Collections
Imports InovarMais.Core.Web.Extensions.UI

Imports PAAServices
Imports PAAServices.Objetivos
Imports PAAServices.Questionarios
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores

Public Class MenuEstatisticoParticipantesVM

    Enum FilterType
        Combo
        Text
    End Enum

    ''' <summary>
    ''' Filled once in the constructor and never reassigned by the filtering code, so every call to
    ''' GetAwesomeData starts again from the full set.
    ''' </summary>
    Private lDados As New Dictionary(Of Atividade, AllResponses)

    Dim hMeses As Dictionary(Of Integer, String)
    Dim hashNomesUtilizadores As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Maps a question ID to its selected values. An entry with no values, or whose first value is
    ''' blank, counts as unset, and GetAwesomeData removes it.
    ''' </summary>
    Dim filtros As New Dictionary(Of String, List(Of String))

    Public Sub New()

        hMeses = Utils.HashMeses()

        hashNomesUtilizadores = UtilizadorService.Get().ToDictionary(Of Integer, String)(Function(k) k.ID,
                                                                                  Function(v) v.Nome)

        If UserSession.Get().currentProfile.ID = Perfil.Aprovador.ID Then
            lDados = ActivityResponses.GetAllData(UserSession.Get().AnoLetivo)
        Else
            lDados = ActivityResponses.GetAllDataPublicada(UserSession.Get().AnoLetivo)
        End If

    End Sub

    Public Function GetFilters() As Dictionary(Of String, List(Of String))
        Return filtros
    End Function

    Public Sub SetFilters(f As Dictionary(Of String, List(Of String)))
        filtros = f
    End Sub

    Public Function GetColumnsHash() As List(Of Pergunta)
        Return AnalysisHelper.GetAnalysisQuestionaryPropostaAval(UserSession.Get().AnoLetivo)
    End Function

    Public Function GetHashMeses() As Dictionary(Of Integer, String)
        Return hMeses
    End Function

    Public Function GetHashUsers() As Dictionary(Of Integer, String)
        Return hashNomesUtilizadores
    End Function

    Public Function GetColumnsVisibility(ctrlName As String) As Dictionary(Of String, Boolean)

        ' With no stored preferences the result is Nothing, which becomes an empty dictionary, so
        ' callers always receive an instance.
        Dim cv = ObjectPressister.DeSerializeModel(Of Dictionary(Of String, Boolean))(GetKeyPreferencias(ctrlName))
        cv = If(cv Is Nothing, New Dictionary(Of String, Boolean), cv)

        Return cv

    End Function

    Public Sub SetColumnsVisibility(columnsVisibility As Dictionary(Of String, Boolean), ctrlName As String)
        ObjectPressister.SerializeModel(columnsVisibility, GetKeyPreferencias(ctrlName))
    End Sub

    Private Function GetKeyPreferencias(name As String) As String
        ' Each user gets separate settings for each control. For example, control "grid1" and user
        ' 7 give "PreferenciasVisibilidadeColunasAnaliseParticipantes#grid1#7".
        Return "{0}#{1}#{2}".FormatWith("PreferenciasVisibilidadeColunasAnaliseParticipantes", name, UserSession.Get().IDUtilizador)
    End Function

    ''' <summary>
    ''' Filters combine as a union: an activity is kept if it matches any one active filter. The
    ''' result is also stored in the session for the charts.
    ''' </summary>
    Public Function GetAwesomeData() As Dictionary(Of Atividade, AllResponses)

        Dim dadosFiltrados As New Dictionary(Of Atividade, AllResponses)
        Dim listRemove As New List(Of String)

        For Each qFil In filtros

            If (qFil.Value.Count > 0 AndAlso qFil.Value.First = "") OrElse
                qFil.Value.Count = 0 Then

                ' Blank keys are collected here and removed after the loop, because removing them
                ' from filtros while enumerating it would throw.
                listRemove.Add(qFil.Key)
                Continue For
            End If

            Select Case GetFilterType(qFil.Key)

                Case FilterType.Combo

                    For Each dado In lDados

                        ' An activity without an answer to this question gets an empty list, so it
                        ' cannot match.
                        Dim respostas As List(Of PerguntaComRespostas.Resposta) = dado.Key.GetAnalysisData(True).Try(qFil.Key, New List(Of PerguntaComRespostas.Resposta))

                        ' A combo filter matches when any answer text equals any selected value
                        ' exactly.
                        If respostas.Select(Function(x) x.ValorText).Intersect(qFil.Value).Any() Then
                            dadosFiltrados(dado.Key) = dado.Value
                        End If

                    Next

                Case FilterType.Text

                    'Para o numero de participantes ser todos
                    If qFil.Key = "08ae422e-3e97-461b-8730-7d2cbae6b05c" Then
                        ' The count is Alunos plus NaoAlunos and must match exactly, so 12 + 3
                        ' matches "15". Text that is no whole number matches none.
                        Dim n As Integer
                        If Integer.TryParse(qFil.Value.First(), n) Then
                            For Each dado In lDados.Where(Function(x) x.Value.Alunos.Count + x.Value.NaoAlunos.Count = n)
                                dadosFiltrados(dado.Key) = dado.Value
                            Next
                        End If
                    Else
                        'para os textos podia ser um filtro semelhante ao da area do utilizador criador dos pedidos
                        'mas nao ha varias opcoes de past do mesmo para fazer o contains
                        For Each dado In lDados

                            Dim respostas As List(Of PerguntaComRespostas.Resposta) = dado.Key.GetAnalysisData(True).Try(qFil.Key, New List(Of PerguntaComRespostas.Resposta))

                            ' Only the first filter value is used. The match is a case-insensitive
                            ' and accent-insensitive substring test, so "Sao" finds "São Paulo".
                            If respostas.
                                    Select(Function(x) x.ValorText).
                                    Where(Function(f) f.ToLower().StripAccents().Contains(qFil.Value.First.ToLower().StripAccents())).Any Then
                                dadosFiltrados(dado.Key) = dado.Value
                            End If

                        Next
                    End If

            End Select

        Next

        listRemove.ForEach(Function(x) filtros.Remove(x))

        ' With no active filter left, the full lDados dictionary itself is returned. If some
        ' filter is active but matches nothing, the result is empty instead.
        If filtros.Count = 0 Then
            dadosFiltrados = lDados
        End If

        UserSession.Get().listaAtividadesParticipantesParaGraficos = dadosFiltrados

        Return dadosFiltrados

    End Function

    Public Function GetDataSource(id As String, texto As String) As DataTable

        Dim lTitles As New List(Of String)

        Dim respostas = lDados.Select(Function(l) l.Key.GetAnalysisData(True).Try(id, New List(Of PerguntaComRespostas.Resposta)))

        For Each res In respostas.ToList

            For Each r In res.Select(Function(x) x.ValorText).Distinct()
                If Not lTitles.Contains(r) Then lTitles.Add(r)
            Next

        Next

        Dim dt As New DataTable
        dt.SetStructure(Of String, String)()

        dt.Rows.Add("", "<" & texto & ">")

        lTitles.Sort()

        For Each t In lTitles
            dt.Rows.Add(t, t)
        Next

        Return dt

    End Function

    ''' <summary>
    ''' Proposta.Datas is always a text filter. Any other id uses its question's answer type:
    ''' free-text questions filter by substring, and everything else filters by exact option. The
    ''' question list is fetched again on each call.
    ''' </summary>
    Public Function GetFilterType(id As String) As FilterType

        Dim quest As List(Of Pergunta) = Me.GetColumnsHash

        If {Proposta.Datas}.ToList.Contains(id) Then

            Return FilterType.Text
        Else

            Select Case quest.Find(Function(x) x.ID = id).TipoDeResposta

                Case TipoDeResposta.InserirTexto
                    Return FilterType.Text
                Case Else
                    Return FilterType.Combo

            End Select

        End If

    End Function

End Class

Partial Public Class MenuAnaliseParticipantes
    Implements ImMenu

    Public Sub New()

        ' This call is required by the WebGUI Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub Populate() Implements ImMenu.Populate

        ' Disposing and clearing first stops controls from piling up when Populate runs more than
        ' once.
        Me.Flow.DisposeChildren()
        Me.Flow.Controls.Clear()

        ' Without a school year there is nothing to load, so the form is disabled before any view
        ' model is built.
        If UserSession.Get().AnoLetivo = 0 Then
            MyMsg.W("Não tem um ano letivo selecionado.")
            Me.Enabled = False
            Return
        Else
            Me.Enabled = True
        End If

        Dim vm As New MenuEstatisticoParticipantesVM()

        ' The filter menu takes half of this form's current height.
        Dim h As Double = Me.Height / 2

        Dim menuFiltros As New MenuEstatisticoParticipantes() With {.Dock = DockStyle.Top}
        Dim menuCaracterizacao As New MenuCaracterizacao With {.Dock = DockStyle.Fill}

        Dim Flow As New menuFiltrosParticipantes() With {.Dock = DockStyle.Top}
        Dim splitter1 As New Splitter() With {.Dock = DockStyle.Top, .BackColor = Color.FromArgb(51, 102, 153)}

        Me.Flow.Controls.Add(menuCaracterizacao)
        Me.Flow.Controls.Add(splitter1)
        Me.Flow.Controls.Add(menuFiltros)
        Me.Flow.Controls.Add(Flow)

        menuFiltros.Height = CInt(h)

        ' Both controls receive the same view model, so filters set through one are seen by the
        ' other.
        Flow.Populate(vm)
        menuFiltros.Populate(vm)

        ' This control is populated without the view model.
        menuCaracterizacao.Populate()

    End Sub

End Class
