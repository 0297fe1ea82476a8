' Stand-in for the maker's library InovarMais.Core (InovarMais.Core.Shared): the apps a school class
' (Turma.App) comes from.
Namespace InovarMais.Core.Shared

    Public Enum Application
        PAA = 1
        Internato = 2
        Infantario = 3
        EnsinoProfissional = 4
        Externato = 5
        Creche = 6
        PrimeiraInfancia = 7
        INOVARSAAS = 8
        INOVARALUNOS = 9
        INOVARJUVENTUDE = 10
        INOVARDIRETOR = 11
        INOVARPAIS = 12
    End Enum

End Namespace
