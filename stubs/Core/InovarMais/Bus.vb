' Stand-in for the maker's library InovarMais.Core (InovarMais.Core.Bus): the session-scoped message bus
' between the screens of one session, holding its subscribers by weak reference.
Namespace InovarMais.Core.Bus

    ''' <summary>A bus subscriber: its Identity (the session id) decides which messages reach it.</summary>
    Public Interface IMessageSubscriber
        ReadOnly Property Identity As String
    End Interface

    Public Interface IHandle
        Inherits IMessageSubscriber
    End Interface

    ''' <summary>A subscriber of the messages of type T.</summary>
    Public Interface IHandle(Of T As MessageBase)
        Inherits IHandle
        Sub React(message As T)
    End Interface

    ''' <summary>A message; Source is the identity (session id) of the subscribers it is for.</summary>
    Public MustInherit Class MessageBase

        Protected Sub New(source As String)
            Me.Source = source
        End Sub

        Public ReadOnly Property Source As String

    End Class

    ''' <summary>The bus as the screens call it.</summary>
    Public NotInheritable Class Bus

        Private Sub New()
        End Sub

        Public Shared Sub Register(Of T As MessageBase)(handler As IHandle(Of T))
            WeakReferenceBus.Instance().Register(handler)
        End Sub

        Public Shared Sub Publish(Of T As MessageBase)(message As T)
            WeakReferenceBus.Instance().Publish(message)
        End Sub

    End Class

    ''' <summary>
    ''' Keeps, per identity, weak references to the subscribers and the message type each registered for,
    ''' so a disposed screen that is never unregistered does not stay alive through the bus.
    ''' </summary>
    Public NotInheritable Class WeakReferenceBus

        Private Class Subscricao
            Public Tipo As Type
            Public Subscritor As WeakReference
        End Class

        Private Shared ReadOnly Unica As New WeakReferenceBus()
        Private ReadOnly Subscricoes As New Dictionary(Of String, List(Of Subscricao))

        Private Sub New()
        End Sub

        Public Shared Function Instance() As WeakReferenceBus
            Return Unica
        End Function

        Public Sub Register(Of T As MessageBase)(handler As IHandle(Of T))
            Dim identity = handler.Identity
            SyncLock Subscricoes
                Dim lista As List(Of Subscricao) = Nothing
                If Not Subscricoes.TryGetValue(identity, lista) Then
                    lista = New List(Of Subscricao)
                    Subscricoes(identity) = lista
                End If
                lista.RemoveAll(Function(s) Not s.Subscritor.IsAlive)
                If lista.Any(Function(s) s.Tipo Is GetType(T) AndAlso s.Subscritor.Target Is handler) Then Return
                lista.Add(New Subscricao With {.Tipo = GetType(T), .Subscritor = New WeakReference(handler)})
            End SyncLock
        End Sub

        ''' <summary>Delivers the message to the live subscribers of its type whose Identity is the message's Source.</summary>
        Public Sub Publish(Of T As MessageBase)(message As T)
            Dim destinatarios As New List(Of IHandle(Of T))
            SyncLock Subscricoes
                Dim lista As List(Of Subscricao) = Nothing
                If message.Source Is Nothing OrElse Not Subscricoes.TryGetValue(message.Source, lista) Then Return
                For Each s In lista
                    Dim h = TryCast(s.Subscritor.Target, IHandle(Of T))
                    If s.Tipo Is GetType(T) AndAlso h IsNot Nothing AndAlso h.Identity = message.Source Then destinatarios.Add(h)
                Next
            End SyncLock
            For Each h In destinatarios
                h.React(message)
            Next
        End Sub

        ''' <summary>Forgets every subscriber of the identity (at logout).</summary>
        Public Sub ClearFor(identity As String)
            SyncLock Subscricoes
                Subscricoes.Remove(identity)
            End SyncLock
        End Sub

    End Class

End Namespace
