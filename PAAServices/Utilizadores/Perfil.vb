Namespace Utilizadores

    ''' <summary>
    ''' A profile. The six profiles are Shared instances, the same objects every time; two
    ''' profiles are equal when their IDs are (so copies of a session compare too). The numbers
    ''' follow the rights table of the app (Permissoes.GetAllICanDo: 1 proposes, 2 approves,
    ''' 3 validates, 4 only deletes).
    ''' </summary>
    <Serializable>
    Public Class Perfil

        Public Shared ReadOnly Property Proponente As New Perfil(1, "Proponente")
        Public Shared ReadOnly Property Aprovador As New Perfil(2, "Aprovador")
        Public Shared ReadOnly Property Validador As New Perfil(3, "Validador")
        Public Shared ReadOnly Property Gestor As New Perfil(4, "Gestor")
        Public Shared ReadOnly Property Consulta As New Perfil(5, "Consulta")
        Public Shared ReadOnly Property Coordenador As New Perfil(6, "Coordenador")

        Public ReadOnly Property ID As Integer
        Public ReadOnly Property Designacao As String

        Private Sub New(id As Integer, designacao As String)
            Me.ID = id
            Me.Designacao = designacao
        End Sub

        ''' <summary>All profiles, in the order the session lists them.</summary>
        Public Shared Function GetAll() As List(Of Perfil)
            Return New List(Of Perfil) From {Gestor, Aprovador, Validador, Coordenador, Proponente, Consulta}
        End Function

        ''' <summary>The profile with this ID, or Nothing.</summary>
        Public Shared Function [Get](id As Integer) As Perfil
            Return GetAll().FirstOrDefault(Function(x) x.ID = id)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim outro = TryCast(obj, Perfil)
            Return outro IsNot Nothing AndAlso outro.ID = ID
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return ID
        End Function

        Public Overrides Function ToString() As String
            Return Designacao
        End Function

    End Class

End Namespace
