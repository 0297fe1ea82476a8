Imports Newtonsoft.Json

Namespace Licenca

    ''' <summary>
    ''' A licence: its state, until when it holds, for which version, school (NIF and name) and
    ''' application. Encrypt() writes it in the stored licence format, a plain serialisation of
    ''' these fields; New(licenca) reads that format back, and anything it cannot read is an
    ''' Invalid licence.
    ''' </summary>
    Public Class LicenseWeb

        Public Enum State
            Demo
            Started
            Expired
            Invalid
        End Enum

        Public Property LicenseState As State
        Public Property StateEndDate As Date
        Public Property Version As Integer
        Public Property NifEscola As String
        Public Property SchoolName As String
        Public Property App As AppItem

        Public Sub New(version As Integer, endDate As Date, state As State, nif As String, schoolName As String, app As AppItem)
            Me.Version = version
            Me.StateEndDate = endDate
            Me.LicenseState = state
            Me.NifEscola = nif
            Me.SchoolName = schoolName
            Me.App = app
        End Sub

        ''' <summary>Reads a licence in the stored format.</summary>
        Public Sub New(licenca As String)
            Dim campos As Campos = Nothing
            Try
                campos = JsonConvert.DeserializeObject(Of Campos)(licenca)
            Catch ex As JsonException
            End Try
            If campos Is Nothing Then
                LicenseState = State.Invalid
                Return
            End If
            LicenseState = campos.LicenseState
            StateEndDate = campos.StateEndDate
            Version = campos.Version
            NifEscola = campos.NifEscola
            SchoolName = campos.SchoolName
            App = campos.App
        End Sub

        ''' <summary>The licence in the stored format.</summary>
        Public Function Encrypt() As String
            Return JsonConvert.SerializeObject(New Campos With {
                .LicenseState = LicenseState, .StateEndDate = StateEndDate, .Version = Version,
                .NifEscola = NifEscola, .SchoolName = SchoolName, .App = App})
        End Function

        Private Class Campos
            Public Property LicenseState As State
            Public Property StateEndDate As Date
            Public Property Version As Integer
            Public Property NifEscola As String
            Public Property SchoolName As String
            Public Property App As AppItem
        End Class

    End Class

End Namespace
