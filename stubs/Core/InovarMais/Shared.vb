' Stand-in for the maker's library InovarMais.Core (InovarMais.Core.Shared): the enums shared by its apps.
Namespace InovarMais.Core.Shared

    ''' <summary>The databases the maker's apps reach; each one's connection string is configured under its name.</summary>
    Public Enum BdItem
        Imagens
        Basico
        Profissional
        Recorrente
        EFA
        Ident
        Utilizadores
        MembershipRolesProfiles
        Destaques
        Inovar
        InovarClientesv2
        Diretor
        PAAAlunos
        PAProfissionais
        PAARecorrentes
        PAAEFA
    End Enum

    ''' <summary>The maker's applications.</summary>
    Public Enum AppItem
        PAA = 1
        APPPAA = 2
        CalneVex = 3
        Infantario = 4
        ProfissionalPriv = 5
        Externato = 6
        Creche = 7
        InovarAlunos = 8
        InovarJuventude = 9
        InovarDiretor = 10
        InovarPais = 11
    End Enum

    ''' <summary>How a file is sent to the user: its content type and whether it is forced as an attachment.</summary>
    Public Enum DownloadContentType
        Pdf = 0
        Word = 1
        OpenXmlWord
        Docx
        Excel
        MSExcel
        Xlsx
        Zip
        TextPlain
        Octet_stream
        [Default]
        Force
        ForceSave
    End Enum

End Namespace
