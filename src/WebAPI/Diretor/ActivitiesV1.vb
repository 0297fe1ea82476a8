Imports PAAServices.DadosEscola
Imports PAAServices.Objetivos
Imports PAAServices.Opcoes
Imports PAAServices.Pessoas
Imports System.Web
Imports Nancy
Imports Nancy.Security
Imports Nancy.Responses.Negotiation
Imports PAAServices
Imports PAAServices.Atividades
Imports PAAServices.Utilizadores
Imports Nancy.Routing
Imports Nancy.ModelBinding
Imports InovarMais.Core.Extensions.Collections

Namespace WebAPI.Diretor

    Partial Public Class Activities
        Inherits SecuredModule

        Public Sub New()
            MyBase.New()

            [Get]("api/diretor/activitiesToPublish/{ano:int}") = Function(r)
                                                                     Return GetActivitiesToPublish(r.ano)
                                                                 End Function

            [Get]("api/diretor/activitiesToAprove/{ano:int}") = Function(r)
                                                                    Return GetActivitiesToAprove(r.ano)
                                                                End Function

            [Get]("api/diretor/numActivitiesToPublish/{ano:int}") = Function(r)
                                                                        Return GetNumActivitiesToPublish(r.ano)
                                                                    End Function

            [Get]("api/diretor/numActivitiesToAprove/{ano:int}") = Function(r)
                                                                       Return GetNumActivitiesToAprove(r.ano)
                                                                   End Function

            Post("api/diretor/publishActivitie") = Function(r)
                                                       Return PublishActivitie()
                                                   End Function
        End Sub

        Private Function GetActivitiesToPublish(ano As Integer) As Negotiator
            If Not DadosEscolaService.EndpointsDisponiveis Then
                Return Me.Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If
            RegistoLogAPI.LogEndPointCall("api/diretor/activitiesToPublish/{int:ano}")

            Dim todasAtividades = AtividadeService.GetAllData(ano, False)
            Dim atividadesFiltered = todasAtividades.FindAll(Function(x) Not x.Deleted AndAlso Not {EstadoAtivade.Cancelada}.Contains(x.EstadoAtivade) AndAlso Not x.Publicado)

            Dim atividadesToReturn As New List(Of Atividade)
            Dim DictioUtilizadores = UtilizadorService.Get().ToDictionary(Function(x) x.ID, Function(f) f.NomeAMostrar)
            atividadesFiltered.ForEach(Sub(x) atividadesToReturn.Add(New Atividade With {.Id = x.Id, .Datas = x.Datas, .Nome = x.Nome, .Proponente = Dictionaries.Try(DictioUtilizadores, x.IDUtilizador, x.NomeUtilizador)}))

            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(atividadesToReturn)
        End Function

        Private Function GetActivitiesToAprove(ano As Integer) As Negotiator
            If Not DadosEscolaService.EndpointsDisponiveis Then
                Return Me.Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If
            RegistoLogAPI.LogEndPointCall("api/diretor/activitiesToAprove/{int:ano}")

            Dim todasAtividades = AtividadeService.GetAllData(ano, False)
            Dim atividadesFiltered = todasAtividades.FindAll(AddressOf IsAprovalActivitie)

            Dim atividadesToReturn As New List(Of Atividade)
            Dim DictioUtilizadores = UtilizadorService.Get().ToDictionary(Function(x) x.ID, Function(f) f.NomeAMostrar)
            atividadesFiltered.ForEach(Sub(x) atividadesToReturn.Add(New Atividade With {.Id = x.Id, .Datas = x.Datas, .Nome = x.Nome, .Proponente = Dictionaries.Try(DictioUtilizadores, x.IDUtilizador, x.NomeUtilizador)}))

            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(atividadesToReturn)
        End Function

        Private Function GetNumActivitiesToPublish(ano As Integer) As Negotiator
            If Not DadosEscolaService.EndpointsDisponiveis Then
                Return Me.Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If
            RegistoLogAPI.LogEndPointCall("api/diretor/numActivitiesToPublish/{int:ano}")

            Dim todasAtividades = AtividadeService.GetAllData(ano, False)

            Dim atividadesFiltered = todasAtividades.FindAll(Function(x) Not x.Deleted AndAlso Not {EstadoAtivade.Cancelada}.Contains(x.EstadoAtivade) AndAlso Not x.Publicado)

            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(atividadesFiltered.Count)
        End Function

        Private Function GetNumActivitiesToAprove(ano As Integer) As Negotiator
            If Not DadosEscolaService.EndpointsDisponiveis Then
                Return Me.Negotiate.WithStatusCode(HttpStatusCode.BadRequest)
            End If
            RegistoLogAPI.LogEndPointCall("api/diretor/numActivitiesToAprove/{int:ano}")

            Dim todasAtividades = AtividadeService.GetAllData(ano, False)

            Dim atividadesFiltered = todasAtividades.FindAll(AddressOf IsAprovalActivitie)

            Return Me.Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(atividadesFiltered.Count)
        End Function

        Private Function PublishActivitie() As Response
            Dim atividadesList = Me.Bind(Of List(Of Atividade))()
            For Each Atv As Atividade In atividadesList
                AtividadeService.PublicaAtividade(Atv.Id)
            Next
            Return (New Response()).WithStatusCode(HttpStatusCode.OK)
        End Function

        Private Class Atividade
            Property Id As Integer
            Property Datas As List(Of String)
            Property Nome As String
            Property Proponente As String
        End Class
    End Class


End Namespace
