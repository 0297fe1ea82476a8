' Stand-in for Microsoft.VisualBasic.ApplicationServices.WebApplicationBase (the base of My.Application in
' a VB web application), which the framework's reference assemblies do not hold.
Namespace Microsoft.VisualBasic.ApplicationServices

    Public Class WebApplicationBase

        Private _info As AssemblyInfo

        ''' <summary>The version and other data of the web application's own assembly (the one that holds My.Application).</summary>
        Public ReadOnly Property Info As AssemblyInfo
            Get
                If _info Is Nothing Then _info = New AssemblyInfo(Me.GetType().Assembly)
                Return _info
            End Get
        End Property

    End Class

End Namespace
