' Builds, once per instance, the two-level menu tree for the user of the current session. The
' constructor always adds seven fixed top-level menus. It adds Consultas, with four submenus, only
' when the session's profile set includes Consulta. It adds Configuracao, with seven submenus,
' only when the current profile is Gestor. Labels come from the GetDescription extension on each
' MenusList value. The session is read only in the constructor, so a later profile switch needs a
' new instance; GetTopLevelMenus then hands out the built list.
Imports InovarMais.Core.Extensions

Public Class ApplicationSchema

    ''' <summary>
    ''' Holds the top-level menus in insertion order, not display order; it is filled only by the
    ''' constructor.
    ''' </summary>
    Public Property UserMenuList As New List(Of TopMenu)


    Sub New()

        Dim Colapsar As New TopMenu With {
            .ID = MenusList.Colapsar,
            .Ordem = 0,
            .Descricao = MenusList.Colapsar.GetDescription
        }

        Dim DashBoard As New TopMenu With {
            .ID = MenusList.DashBoard,
            .Ordem = 1,
            .Descricao = MenusList.DashBoard.GetDescription
        }

        Dim Calendario As New TopMenu With {
            .ID = MenusList.Calendario,
            .Ordem = 2,
            .Descricao = MenusList.Calendario.GetDescription
        }

        Dim dossier As New TopMenu With {
           .ID = MenusList.Dossier,
           .Ordem = 3,
           .Descricao = MenusList.Dossier.GetDescription
       }

        ' Consultas and its submenus are always built, but the menu reaches UserMenuList only
        ' through the profile check further down.
        Dim Consultas As New TopMenu With {
           .ID = MenusList.Consulta,
           .Ordem = 4,
           .Descricao = MenusList.Consulta.GetDescription
       }

        Dim AvaliacaoParticipante As New TopMenu With {
          .ID = MenusList.AvaliacoesParticipante,
          .Ordem = 5,
          .Descricao = MenusList.AvaliacoesParticipante.GetDescription
      }

        Dim sair As New TopMenu With {
          .ID = MenusList.Sair,
          .Ordem = 8,
          .Descricao = MenusList.Sair.GetDescription
      }

        Dim AplicacoesGalmelio As New TopMenu With {
          .ID = MenusList.AplicacoesGalmelio,
          .Ordem = 7,
          .Descricao = MenusList.AplicacoesGalmelio.GetDescription
     }

        ' Insertion order does not follow Ordem: Sair (8) is added before AplicacoesGalmelio (7),
        ' so list position is not display order. Ordem 4 and 6 are left for the conditional
        ' Consultas and Configuracao menus.
        UserMenuList.AddRange(New TopMenu() {Colapsar, DashBoard, Calendario, dossier, AvaliacaoParticipante, sair, AplicacoesGalmelio})

        ' Submenu Ordem values count within their parent from 1. Here insertion gives propostas 1,
        ' AvalProponent 3, AvalParticipant 4, Publicacoes 2, so list position again differs from
        ' Ordem.
        Dim propostas As New BottomMenu With {
          .ID = MenusList.Propostas,
          .Ordem = 1,
          .Descricao = MenusList.Propostas.GetDescription
        }

        Dim AvalProponent As New BottomMenu With {
         .ID = MenusList.AvalProponente,
         .Ordem = 3,
         .Descricao = MenusList.AvalProponente.GetDescription
       }

        Dim AvalParticipant As New BottomMenu With {
        .ID = MenusList.AvalParticipantes,
        .Ordem = 4,
        .Descricao = MenusList.AvalParticipantes.GetDescription
        }

        Dim Publicacoes As New BottomMenu With {
         .ID = MenusList.Publicacoes,
         .Ordem = 2,
         .Descricao = MenusList.Publicacoes.GetDescription
        }

        Consultas.SubMenus.AddRange(New BottomMenu() {propostas, AvalProponent, AvalParticipant, Publicacoes})

        ' This tests every profile the user holds, while the Configuracao test uses only the
        ' current one. A user holding Consulta and Gestor, currently acting as Consulta, gets
        ' Consultas but not Configuracao.
        If UserSession.Get.Perfis.Contains(PAAServices.Utilizadores.Perfil.Consulta) Then
            UserMenuList.Add(Consultas)
        End If


        ' Profiles are matched by ID here, not by object, unlike the Contains test above.
        If UserSession.Get.currentProfile.ID = PAAServices.Utilizadores.Perfil.Gestor.ID Then

            Dim Configuracao As New TopMenu With {
             .ID = MenusList.Configuracao,
             .Ordem = 6,
             .Descricao = MenusList.Configuracao.GetDescription
            }

            Dim Planos As New BottomMenu With {
              .ID = MenusList.Planos,
              .Ordem = 1,
              .Descricao = MenusList.Planos.GetDescription
            }

            Dim Estruturas As New BottomMenu With {
             .ID = MenusList.Estruturas,
             .Ordem = 2,
             .Descricao = MenusList.Estruturas.GetDescription
            }


            Dim questionarios As New BottomMenu With {
              .ID = MenusList.Questionario,
              .Ordem = 3,
              .Descricao = MenusList.Questionario.GetDescription
            }

            ' Among Configuracao submenus Ordem 4 is unused: Questionario is 3, Utilizadores 5.
            Dim users As New BottomMenu With {
             .ID = MenusList.Utilizadores,
             .Ordem = 5,
             .Descricao = MenusList.Utilizadores.GetDescription
           }

            Dim UniverData As New BottomMenu With {
               .ID = MenusList.UniversoEscolar,
               .Ordem = 6,
               .Descricao = MenusList.UniversoEscolar.GetDescription
              }

            Dim unidadeOrganica As New BottomMenu With {
              .ID = MenusList.UnidadeOrganica,
              .Ordem = 7,
              .Descricao = MenusList.UnidadeOrganica.GetDescription
             }

            Dim connectividade As New BottomMenu With {
             .ID = MenusList.Connectividade,
             .Ordem = 8,
             .Descricao = MenusList.Connectividade.GetDescription
            }

            Configuracao.SubMenus.AddRange(New BottomMenu() {Planos, Estruturas, questionarios, users, UniverData, unidadeOrganica, connectividade})

            ' Appended last, after Consultas when present, so for a Gestor with Consulta the list
            ' ends Consultas (Ordem 4), Configuracao (Ordem 6).
            UserMenuList.Add(Configuracao)
        End If

    End Sub

    ''' <summary>
    ''' Returns the same list instance, not a copy, so changes by a caller show in UserMenuList.
    ''' </summary>
    Public Function GetTopLevelMenus() As List(Of TopMenu)
        Return UserMenuList
    End Function


    ''' <summary>
    ''' ID and Ordem are strings, so the values set in the constructor are stored converted to text.
    ''' </summary>
    Public Class TopMenu
        Public Property ID As String
        Public Property Descricao As String
        Public Property Ordem As String
        ''' <summary>
        ''' Starts as an empty list so AddRange needs no null check; top menus without children keep
        ''' it empty.
        ''' </summary>
        Public Property SubMenus As New List(Of BottomMenu)

    End Class

    ''' <summary>
    ''' Same fields as TopMenu but with no SubMenus, which limits the tree to two levels.
    ''' </summary>
    Public Class BottomMenu

        Public Property ID As String
        Public Property Descricao As String
        Public Property Ordem As String
    End Class

End Class
