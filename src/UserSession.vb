' Holds the logged-in user's state in the ASP.NET session under one fixed key, with a private
' constructor so instances come through Get. Get returns the stored object, or creates and stores
' one. Outside a request it returns a fresh, unstored object. HaveContract is kept under its own
' session key rather than on the instance.
Imports System.Web
Imports System.Web.Mail
Imports InovarMais.Core.Extensions.Strings
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Utilizadores
Imports PAAServices.Atividades
Imports PAAServices.Graficos


Public Class UserSession

    Public Property ProgramaMadeira As Boolean
    Public Property IDEscolaCoordenador As Integer
    Public Property NomeEscolaCoordenador As String
    Public Property IDUtilizador As Integer
    Public Property Nome As String
    Public Property Perfis As New List(Of Perfil)
    Public Property AnoLetivo As Integer

    Public Property currentProfile As PAAServices.Utilizadores.Perfil
    Public Property currentPlano As PAAServices.PlanosAnuais.PlanoAnual
    Public Property listaAtividadesParaGraficos As List(Of PAAServices.Atividades.Atividade)
    Public Property listaAtividadesAvaliadasParaGraficos As List(Of PAAServices.Atividades.Atividade)
    Public Property listaAtividadesParticipantesParaGraficos As Dictionary(Of Atividade, AllResponses)


    ''' <summary>
    ''' Keys start with the origin's integer value and "#", which ClearGrafWithOrigem relies on.
    ''' </summary>
    Public Property GrafSession As New Dictionary(Of String, GrafSession)

    Public Sub ClearGrafWithOrigem(origem As OrigemGrafico)

        ' Matching on the "#" too means origin 2 removes "2#…" keys but not "12#…" keys.
        Dim lst = Me.GrafSession.Where(Function(x) x.Key.StartsWith(CInt(origem) & "#")).
            Select(Function(x) x.Key).
            ToList

        ' Keys are collected into a list first, because removing from the dictionary while
        ' enumerating it would throw.
        lst.ForEach(Sub(x) Me.GrafSession.Remove(x))

    End Sub

    Public Property HaveContract As Boolean
        Get
            Dim serid = HttpContext.Current.Session("PAA_IHaveContract")
            ' When the key was never set, the session returns Nothing and CBool yields False.
            Return CBool(HttpContext.Current.Session("PAA_IHaveContract"))
        End Get
        Set(value As Boolean)
            HttpContext.Current.Session("PAA_IHaveContract") = value
        End Set
    End Property


#Region "SINGLETON"
    Const SESSIONKEY As String = "Current_Session_CalneVex"

    Public Sub SetToSession()
        If HttpContext.Current IsNot Nothing Then
            HttpContext.Current.Session(SESSIONKEY) = Me
        End If
    End Sub

    Public Shared Function [Get]() As UserSession

        ' Without a request, nothing is stored, so changes made here are lost.
        If HttpContext.Current Is Nothing Then Return New UserSession

        If HttpContext.Current.Session(SESSIONKEY) Is Nothing Then
            Dim nova As New UserSession
            nova.SetToSession()
        End If
        Return CType(HttpContext.Current.Session(SESSIONKEY), UserSession)

    End Function

    ''' <summary>
    ''' Private, so callers must go through Get.
    ''' </summary>
    Private Sub New()

    End Sub

#End Region

End Class
