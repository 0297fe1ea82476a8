' Defines the commands that change an activity and record each change in its history. Each command
' carries the user and the moment. Its Executar alters the Atividade it receives, then calls
' AddHistorico with a text describing the change. In every command the last argument of
' AddHistorico is the state the activity had before the command ran. The two state-changing
' commands capture that state before overwriting it, and the others leave the state untouched.
Namespace Atividades

    ''' <summary>A change to an activity, made by a user at a moment; Atividade.Apply runs it and records it in the history.</summary>
    <Serializable>
    Public MustInherit Class AtividadeCommand
        Public Property Utilizador As String
        Public Property Data As Date

        Protected Sub New(utilizador As String, data As Date)
            Me.Utilizador = utilizador
            Me.Data = data
        End Sub

        ''' <summary>
        ''' Each override sets the activity's values first and writes the history entry last, so the
        ''' entry's text can use the values just set.
        ''' </summary>
        Friend MustOverride Sub Executar(a As Atividade)
    End Class

    ''' <summary>Moves the activity to another state (submit, validate, approve, return, evaluate...).</summary>
    <Serializable>
    Public Class ChangeStateCommand
        Inherits AtividadeCommand

        Public Property Estado As EstadoAtivade

        Public Sub New(utilizador As String, data As Date, estado As EstadoAtivade)
            MyBase.New(utilizador, data)
            Me.Estado = estado
        End Sub

        Friend Overrides Sub Executar(a As Atividade)
            ' Read before the assignment below, because afterwards only the new state remains, and
            ' both the text and the history need the old one.
            Dim anterior = a.EstadoAtivade
            a.EstadoAtivade = Estado
            Dim texto = "Estado alterado de """ & DescricaoDoEnum(anterior) & """ para """ & DescricaoDoEnum(Estado) & """"
            ' The comparison is by value, so any name with value 5 (DevolvidoSupervisor,
            ' Devolvido, Devolvida) appends the reason. A blank reason adds nothing. Example:
            ' going from Submetida with reason "sem orçamento", the text ends with: para
            ' "Devolvida" (motivo: sem orçamento).
            If Estado = EstadoAtivade.Devolvido AndAlso Not String.IsNullOrWhiteSpace(a.MotivoDevolucaoText) Then
                texto &= " (motivo: " & a.MotivoDevolucaoText & ")"
            End If
            a.AddHistorico(Utilizador, Data, texto, anterior)
        End Sub
    End Class

    ''' <summary>Cancels the activity; the reason (IDMotivoCancelamento, MotivoCacelamentoText) is set before.</summary>
    <Serializable>
    Public Class ChangeToCancelStateCommand
        Inherits AtividadeCommand

        Public Sub New(utilizador As String, data As Date)
            MyBase.New(utilizador, data)
        End Sub

        Friend Overrides Sub Executar(a As Atividade)
            Dim anterior = a.EstadoAtivade
            a.EstadoAtivade = EstadoAtivade.Cancelada
            ' An IDMotivoCancelamento that matches no motive leaves motivo as Nothing, and the
            ' text then relies only on the free text.
            Dim motivo = Questionarios.QuestionarioService.GetMotivos(True).FirstOrDefault(Function(m) m.Id = a.IDMotivoCancelamento)
            Dim texto = "Atividade cancelada"
            ' The parenthesis opened here, or on the next step, is closed at the end under the
            ' same condition. With motive X and text Y the result is "Atividade cancelada (motivo:
            ' X - Y)". With only Y it is "Atividade cancelada (motivo: Y)". With neither it is
            ' "Atividade cancelada".
            If motivo IsNot Nothing Then texto &= " (motivo: " & motivo.Texto
            If Not String.IsNullOrWhiteSpace(a.MotivoCacelamentoText) Then
                texto &= If(motivo IsNot Nothing, " - ", " (motivo: ") & a.MotivoCacelamentoText
            End If
            If motivo IsNot Nothing OrElse Not String.IsNullOrWhiteSpace(a.MotivoCacelamentoText) Then texto &= ")"
            a.AddHistorico(Utilizador, Data, texto, anterior)
        End Sub
    End Class

    ''' <summary>Records the change of proponent; AtividadeService.UpdateProponente makes it.</summary>
    <Serializable>
    Public Class ChangeProponenteCommand
        Inherits AtividadeCommand

        Public Property NomeProponente As String

        Public Sub New(utilizador As String, data As Date, nomeProponente As String)
            MyBase.New(utilizador, data)
            Me.NomeProponente = nomeProponente
        End Sub

        Friend Overrides Sub Executar(a As Atividade)
            ' Only the history is written here. The old name is read from a.NomeUtilizador, so the
            ' text is right only while the activity still holds the previous proponent's name.
            a.AddHistorico(Utilizador, Data, "Proponente alterado de """ & a.NomeUtilizador & """ para """ & NomeProponente & """", a.EstadoAtivade)
        End Sub
    End Class

    ''' <summary>Deletes the activity (it stays stored, marked as deleted).</summary>
    <Serializable>
    Public Class DeleteCommand
        Inherits AtividadeCommand

        Public Sub New(utilizador As String, data As Date)
            MyBase.New(utilizador, data)
        End Sub

        Friend Overrides Sub Executar(a As Atividade)
            ' Only the flag is set. The state is left as it was and is recorded as such.
            a.Deleted = True
            a.AddHistorico(Utilizador, Data, "Atividade apagada", a.EstadoAtivade)
        End Sub
    End Class

    ''' <summary>Closes the participants' evaluation of the activity (for good).</summary>
    <Serializable>
    Public Class LockCommand
        Inherits AtividadeCommand

        Public Sub New(utilizador As String, data As Date)
            MyBase.New(utilizador, data)
        End Sub

        Friend Overrides Sub Executar(a As Atividade)
            ' Only the flag changes, and no command in this file sets it back to False.
            a.Locked = True
            a.AddHistorico(Utilizador, Data, "Avaliação dos participantes encerrada", a.EstadoAtivade)
        End Sub
    End Class

    ''' <summary>Marks the activity as plurianual (or not).</summary>
    <Serializable>
    Public Class ApplyPlurianual
        Inherits AtividadeCommand

        Public Property Plurianual As Boolean

        Public Sub New(utilizador As String, data As Date, plurianual As Boolean)
            MyBase.New(utilizador, data)
            Me.Plurianual = plurianual
        End Sub

        Friend Overrides Sub Executar(a As Atividade)
            ' The text depends only on the new value, so repeating the command with the same value
            ' adds another identical history entry.
            a.Plurianual = Plurianual
            a.AddHistorico(Utilizador, Data, If(Plurianual, "Marcada como plurianual", "Marcada como não plurianual"), a.EstadoAtivade)
        End Sub
    End Class

End Namespace
