' Stand-in for the maker's data-access library InovarDal (InovarDal.SubSonicHelper.ConnString): the
' connection strings of its databases, read from configuration (connectionStrings) by name.
Imports System.Configuration

Namespace InovarDal.SubSonicHelper.ConnString

    Public NotInheritable Class SubsonicProviderHelpers

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Imagens As String
            Get
                Return Configurada("Imagens")
            End Get
        End Property

        Public Shared ReadOnly Property Basico As String
            Get
                Return Configurada("Basico")
            End Get
        End Property

        Public Shared ReadOnly Property Profissional As String
            Get
                Return Configurada("Profissional")
            End Get
        End Property

        Public Shared ReadOnly Property Recorrente As String
            Get
                Return Configurada("Recorrente")
            End Get
        End Property

        Public Shared ReadOnly Property Efa As String
            Get
                Return Configurada("EFA")
            End Get
        End Property

        Public Shared ReadOnly Property Ident As String
            Get
                Return Configurada("Ident")
            End Get
        End Property

        Public Shared ReadOnly Property BuildConnectionUtilizadores As String
            Get
                Return Configurada("Utilizadores")
            End Get
        End Property

        ''' <summary>The connection string configured under the name, or Nothing when there is none.</summary>
        Private Shared Function Configurada(nome As String) As String
            Dim cs = ConfigurationManager.ConnectionStrings(nome)
            Return If(cs Is Nothing, Nothing, cs.ConnectionString)
        End Function

    End Class

End Namespace
