' Declares the enumerations the program shares: log event kinds, menu screens, report options,
' school periods, document kinds, sort orders, and image and icon resources. Most members carry a
' System.ComponentModel DescriptionAttribute that holds either Portuguese display text or a
' resource file name, which reflection can read in place of the member name. Several enums give
' one value two names, and .NET does not say which name ToString returns for such a value. Members
' without an explicit value take the previous value plus one, so inserting a member renumbers
' every member after it.
Imports System.ComponentModel

''' <summary>
''' Members number from 0 in declaration order, so the trailing comments give real values:
''' ApagaPergunta is 1, MenuPlanoLog 5, MenuEstruturasLog 9, MenuMotivosLog 13 and CriaPergunta 17.
''' </summary>
Public Enum LogId

    <Description("Menu Questionario Log")>
    MenuQuestionariosLog

    <Description("Perguntas apagadas")>
    ApagaPergunta     '1

    <Description("Ativação alterada")>
    Ativacao
    <Description("Obrigatoriedade alterada")>
    Obrigatoriedade
    <Description("Edição pós aprovação alterada")>
    EdicaoPosAprovacao 'edição pós aprovação

    <Description("Menu Plano Log")>
    MenuPlanoLog       '5

    <Description("Criação do plano")>
    CriacaoPlano


    <Description("Remoção do plano")>
    RemovacaoPlano

    <Description("Recuperação do plano")>
    RecuperacaoPlano

    <Description("Menu Estruturas Log")>
    MenuEstruturasLog   '9

    <Description("Criação de estruturas")>
    CriacaoEstruturas

    <Description("Remoção de estruturas")>
    RemovacaoEstruturas

    <Description("Recuperação de estruturas")>
    RecuperacaoEstruturas

    <Description("Menu motivos")>
    MenuMotivosLog    '13

    <Description("Adição de motivos")>
    AdicionarMotivosLog   '14

    <Description("Remoção de motivos")>
    RemoverMotivosLog

    <Description("Alteração de motivos")>
    AlterarMotivosLog '16

    <Description("Perguntas criadas")>
    CriaPergunta '17

    ''' <summary>
    ''' EditaPergunta is 18 and QuestionarioRecuperado 19. New question actions placed here stay
    ''' apart from ApagaPergunta near the top, and existing values do not shift.
    ''' </summary>
    <Description("Perguntas editadas")>
    EditaPergunta

    <Description("Questionário recuperado")>
    QuestionarioRecuperado
End Enum

''' <summary>
''' Values are grouped by hundreds. General screens start at 0, configuration screens run from
''' Planos to Connectividade (100 to 107), and dossier screens run from Propostas to Publicacoes
''' (200 to 203).
''' </summary>
Public Enum MenusList
    <Description("")>
    empty
    ''' <summary>No screen: the same value as empty.</summary>
    <Description("")>
    NA = empty

    <Description("Dossier de Propostas")>
    Dossier

    <Description("Área de Consulta")>
    Consulta

    <Description("Área de Configurações")>
    Configuracao

    <Description("Sair")>
    Sair

    ''' <summary>
    ''' Colapsar is set to 6, so 5 is unused. DashBoard follows as 7 and AplicacoesGalmelio ends the
    ''' group at 10.
    ''' </summary>
    <Description("Colapsar")>
    Colapsar = 6

    <Description("DashBoard")>
    DashBoard


    <Description("Avaliação de atividades (participantes)")>
    AvaliacoesParticipante

    <Description("Calendário")>
    Calendario

    <Description("Aplicações Galmelio")>
    AplicacoesGalmelio

    'CONFIGS
    <Description("Planos")>
    Planos = 100

    <Description("Estruturas/Áreas")>
    Estruturas

    <Description("Questionários")>
    Questionario

    <Description("Destaques")>
    Destaques

    <Description("Utilizadores")>
    Utilizadores

    <Description("Universo escolar")>
    UniversoEscolar

    <Description("Unidade orgânica")>
    UnidadeOrganica

    <Description("Conectividade")>
    Connectividade


    'DOSSIER
    <Description("Propostas")>
    Propostas = 200

    <Description("Avaliação (proponentes)")>
    AvalProponente

    <Description("Avaliação (participantes)")>
    AvalParticipantes

    <Description("Publicações")>
    Publicacoes

End Enum

Public Enum TipoDadosRelatorioPAA
    Total
    PropostasAprovadas
    PropostasSubmetidas
End Enum

Public Enum OrganizacaoRelatorioPAA
    AlturaRealizacao
    EstruturaArea
    CategoriaModalidade
End Enum

Public Enum Periodo
    Todos
    Periodo1
    Periodo2
    Periodo3
    Todo_o_ano = Todos
    Primeiro_Período = Periodo1
    Segundo_Período = Periodo2
    Terceiro_Período = Periodo3
End Enum

Public Enum TipoDocumento
    Proposta
    Avaliacao
    AvaliacaoParticipantes
    AvaliacaoDinamizadores
End Enum

Public Enum TipoOrdem
    <Description("Mais recente » Mais antigo")>
    MaisRecenteParaMaisAntigo
    <Description("Mais antigo » Mais recente")>
    MaisAntigoParaMaisRecente
    ''' <summary>By id, the highest first: the newest first.</summary>
    <Description("Mais recente » Mais antigo")>
    idDesc = MaisRecenteParaMaisAntigo
End Enum

''' <summary>
''' Each description is an image file name rather than display text, so code that needs the file
''' must read the description and not the member name.
''' </summary>
Friend Enum MyResourcesImages
    <Description("logo_galmelio.png")> logoGalmelio
    <Description("sem_foto.jpg")> semfoto
    <Description("splash_paa.png")> spashPAA
    <Description("tit_calnevex.png")> calneVex
    <Description("tit_paa_header.png")> paaHeader
    <Description("white.jpg")> white
    <Description("400x250.png")> default400x250
End Enum

''' <summary>
''' Member names do not map to file names by any single rule. For example, up gives up2.png while
''' up2 gives seta_cima.png, and avaliar gives avalliar.png, so check the description when adding or
''' renaming an icon.
''' </summary>
Friend Enum MyResourcesIcons
    <Description("adicionar.png")> adicionar
    <Description("anexar.png")> anexar
    <Description("aprovar.png")> aprovar
    <Description("avalliar.png")> avaliar
    <Description("avalliarBlock.png")> avaliarBlock
    <Description("config.png")> config
    <Description("desaprovar.png")> desaprovar
    <Description("despublicar.png")> despublicar
    <Description("editar.png")> editar
    <Description("eliminar.png")> eleminar
    <Description("email.png")> email
    <Description("entrarPAA.png")> entrar
    <Description("guardar.png")> guardar
    <Description("publicar.png")> publicar
    <Description("refresh.png")> refresh
    <Description("sair.png")> sair
    <Description("telefone.png")> telefone
    <Description("website.png")> site
    <Description("docs.png")> docs
    <Description("historico.png")> historico
    <Description("print.png")> print
    <Description("search.png")> search
    <Description("upload.png")> upload
    <Description("avatar.png")> avatar
    <Description("visto_verde.png")> check
    <Description("cancel.png")> cancel
    <Description("export.png")> export
    <Description("editwarning.png")> editWarning
    <Description("expand.png")> expand
    <Description("manual.png")> manual
    <Description("excel.png")> excel
    <Description("word.png")> word
    <Description("pdf.png")> pdf
    <Description("ask.png")> ask
    <Description("foto.png")> foto
    <Description("up2.png")> up
    <Description("down2.png")> down
    <Description("preview.png")> preview
    <Description("dashboard.png")> dashboard
    <Description("calender.png")> calender
    <Description("excelBlock.png")> excelBlock
    <Description("pdfBlock.png")> pdfBlock
    <Description("wordBlock.png")> wordBlock
    <Description("filtros.png")> filtros
    <Description("configmenu.png")> configMenu
    <Description("helper.png")> manualbook
    <Description("locked.png")> lock
    <Description("unlocked.png")> unlock
    <Description("seta_cima.png")> up2
    <Description("seta_baixo.png")> down2
    <Description("FilterDelete.png")> filterDelete
    <Description("FilterSet.png")> filterSet
    <Description("bt_limpar2a.png")> limpar
    <Description("alert.gif")> alert
    <Description("avaliarw.png")> avaliarInfo
    <Description("xs_calender.png")> calenderxs
    <Description("calenderMenu.png")> calenderMenu
    <Description("table.png")> tabela
    <Description("graf.png")> grafico
    <Description("texto.png")> texto
    <Description("warning.png")> warning
    <Description("chain.png")> chain
    <Description("seta_dir.png")> seta_dir
    <Description("seta_esq.png")> seta_esq
End Enum
