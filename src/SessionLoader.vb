' Builds the per-user session at login and stores it through UserSession. When eInovar is true,
' the session gets all six predefined profiles without any lookups. Otherwise the code resolves
' the user's numeric ID from the membership provider and loads the coordinator school. It takes
' profiles from the user-profile table and adds Validador and Coordenador when the user is linked
' to a structure. Only profiles from the predefined list are kept.
Imports InovarMais.Core.Extensions.Collections
Imports PAAServices.Estruturas
Imports PAAServices.Utilizadores
Public Class SessionLoader

    Public Shared Sub Load(login As String, eInovar As Boolean)

        ' Returns the instance already in the session, or a newly stored one, so the fields below
        ' update that object.
        Dim sessao = UserSession.Get

        Dim perfisPdefinido = New List(Of Perfil)() From {Perfil.Gestor, Perfil.Aprovador,
                                                          Perfil.Validador, Perfil.Coordenador,
                                                          Perfil.Proponente, Perfil.Consulta}
        If eInovar Then
            ' Replaces the list outright, so this session shares the perfisPdefinido instance.
            sessao.Perfis = perfisPdefinido
            sessao.Nome = login.ToUpper
            sessao.IDUtilizador = 5
            sessao.SetToSession()
            Return
            'eInovar-------------------------------------------------------------------------------------


            'Entra Aqui para todos os outros utilizadores-------------------------------------------------
        Else

            Dim user = InovarMembership.GetUser(login)
            ' The provider key is converted to Integer and used as the ID for every lookup below.
            Dim id = CInt(user.ProviderUserKey)


            Dim esc = PAAServices.Escolas.EscolaService.GetEscolaCoordenador(id)
            sessao.IDEscolaCoordenador = esc.ID
            sessao.NomeEscolaCoordenador = esc.Nome

            Dim utilizador = UtilizadorService.Get().FirstOrDefault(Function(x) x.ID = id)
            Dim lstEstruturas As List(Of Estrutura) = EstruturaService.Get()
            ' Any structure whose IDUtilizador equals this ID makes the user a validator.
            Dim validador = lstEstruturas.FirstOrDefault(Function(x) x.IDUtilizador = id)

            ' Any structure coordinated by this ID makes the user a coordinator.
            Dim coordenarEstrutura = lstEstruturas.FirstOrDefault(Function(x) x.IDUtilizadorCoordenador = id)

            sessao.IDUtilizador = id

            ' para os utilizadores tem de ler os perfis da base de dados
            Dim perfisDicButilizadores = PerfisUtilizadores.Get().
                ToDictionary(Function(k) k.IDUtilizador, Function(v) v.Perfis)

            Dim perfisdoUtilizador = perfisDicButilizadores.Try(CStr(id), New List(Of Perfil))

            ' Duplicates added below do no harm, because the filter only tests Contains.
            Dim listaPerfisInteiros = perfisdoUtilizador.Select(Function(x) x.ID).Distinct.ToList

            If validador IsNot Nothing Then
                listaPerfisInteiros.Add(Perfil.Validador.ID)
            End If
            If coordenarEstrutura IsNot Nothing Then
                listaPerfisInteiros.Add(Perfil.Coordenador.ID)
            End If
            sessao.Perfis.Clear()
            ' Rebuilds the profiles in the fixed predefined order, so IDs outside those six are
            ' dropped.
            perfisPdefinido.ForEach(Sub(x)
                                        If listaPerfisInteiros.Contains(x.ID) Then sessao.Perfis.Add(x)
                                    End Sub)

            ' The same ID the eInovar branch assigns also gets all six profiles, overriding the
            ' filter above.
            If id = 5 Then
                sessao.Perfis = perfisPdefinido
            End If
            'eInovar------------------------------------------------------------------------------------------



            sessao.Nome = If(utilizador IsNot Nothing, utilizador.Nome, login)

            Try
                ' If the setting can't be converted, the exception is swallowed and
                ' ProgramaMadeira keeps its current value.
                sessao.ProgramaMadeira = CBool(System.Configuration.ConfigurationManager.AppSettings("ProgramaMadeira"))
            Catch ex As Exception
            End Try

            sessao.SetToSession()
        End If

    End Sub

End Class
