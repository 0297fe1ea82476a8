' Declares the activity states and the target audiences as enums in which several names share one
' value. Helpers group the states and turn a value into its display text. Because aliases share a
' value, comparing with any alias matches every name of that value. DescricaoDoEnum gives the same
' text whichever alias ToString picks, since all aliases of a value carry the same Description.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Atividades

    ''' <summary>
    ''' State of an activity. The screens name one state in several ways; the names of one state share
    ''' its value and its description. 0 is the draft (saved, never submitted).
    ''' </summary>
    Public Enum EstadoAtivade
        ''' <summary>
        ''' Values 4 and 8 have no name. A state cast from 4 has no field, so DescricaoDoEnum shows
        ''' it as "4".
        ''' </summary>
        <Description("Nova")> Nova = 0
        <Description("Nova")> Proposta = 0
        <Description("Nova")> Registado = 0
        <Description("Nova")> PorSubmeter = 0
        <Description("Nova")> ParaValidacao = 0

        <Description("Submetida")> Aguarda = 1
        <Description("Submetida")> Submetida = 1
        <Description("Submetida")> Submetido = 1

        <Description("Aprovada")> Aprovada = 2
        <Description("Aprovada")> Aprovado = 2
        <Description("Aprovada")> ProjetoAprovado = 2
        <Description("Aprovada")> Aceite = 2
        <Description("Aprovada")> Ativada = 2
        <Description("Aprovada")> Auto = 2

        <Description("Validada")> Validada = 3
        <Description("Validada")> Validado = 3
        <Description("Validada")> ValidadaRegional = 3

        <Description("Devolvida")> DevolvidoSupervisor = 5
        <Description("Devolvida")> Devolvido = 5
        <Description("Devolvida")> Devolvida = 5

        <Description("Avaliada")> Avaliada = 6
        <Description("Avaliada")> Avaliado = 6
        <Description("Avaliada")> Realizada = 6
        <Description("Avaliada")> Realizado = 6
        <Description("Avaliada")> AtividadeAprovada = 6
        <Description("Avaliada")> Concluido = 6
        <Description("Avaliada")> Suspensa = 6
        <Description("Avaliada")> EmExecucao = 6

        <Description("Reprogramar")> Reprogramar = 7

        <Description("Cancelada")> Cancelada = 9
        <Description("Cancelada")> Cancelado = 9
    End Enum

    Public Module EstadoAtivadeExtensions

        ''' <summary>Approved (still to be validated), validated, cancelled or realised.</summary>
        <Extension>
        Public Function IsAvalidarOuValidadaOuCanceladaOuRealizada(e As EstadoAtivade) As Boolean
            ' Aprovada is value 2, so Aceite, Auto, Ativada and the other names of 2 pass as well.
            Return e = EstadoAtivade.Aprovada OrElse IsValidadaOuCanceladaOuRealizada(e)
        End Function

        <Extension>
        Public Function IsValidadaOuCanceladaOuRealizada(e As EstadoAtivade) As Boolean
            ' Realizada is value 6, so every Avaliada alias, including Suspensa and EmExecucao,
            ' counts here. Reprogramar (7), Devolvida (5) and Submetida (1) do not.
            Return e = EstadoAtivade.Validada OrElse e = EstadoAtivade.Cancelada OrElse e = EstadoAtivade.Realizada
        End Function

    End Module

    ''' <summary>Target audience of an activity; stored as the option id (the number) of Proposta.PublicoAlvo answers.</summary>
    Public Enum Publico
        ''' <summary>
        ''' No name has value 0, so a default Publico has no field and shows as "0".
        ''' </summary>
        <Description("Alunos")> Alunos = 1
        <Description("Pessoal docente")> Dinamizadores = 2
        <Description("Pessoal docente")> PessoalDocente = 2
        <Description("Encarregados de educação")> Encarregados = 3
        <Description("Encarregados de educação")> EncarregadosEducacao = 3
        <Description("Encarregados de educação")> Pais = 3
        <Description("Pessoal não docente")> Pessoal = 4
        <Description("Pessoal não docente")> PessoalNaoDocente = 4
        <Description("Outra instituição/comunidade")> OutraInstituicao = 5
        <Description("Outra instituição/comunidade")> Outros = 5
        <Description("Pessoal e alunos")> PessoalAlunos = 6
        <Description("Encarregados de educação, alunos e pessoal")> PaisAlunosPessoal = 7
    End Enum

    ''' <summary>Description text of an enum value (its DescriptionAttribute, else its name).</summary>
    Friend Module Descricoes
        Friend Function DescricaoDoEnum(value As [Enum]) As String
            ' ToString gives a name for a defined value (for an aliased value, one of its names)
            ' and the number otherwise. GetField finds no field for a number, so the text falls
            ' back to that number.
            Dim field = value.GetType().GetField(value.ToString())
            If field IsNot Nothing Then
                ' A field without a DescriptionAttribute falls through and returns its name.
                Dim attr = CType(Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute)
                If attr IsNot Nothing Then Return attr.Description
            End If
            Return value.ToString()
        End Function
    End Module

End Namespace
