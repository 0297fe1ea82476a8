Imports Nancy

Namespace WebAPI

    ''' <summary>
    ''' Class to build API specific exceptions
    ''' </summary>
    Public Class GalmelioMaisApiException
        Inherits Exception

#Region " Variables "

        ''' <summary>
        ''' Variable to contain a value for the Http Status
        ''' </summary>
        Private _HttpStatus As HttpStatusCode

#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets or sets the exception Http Status
        ''' </summary>
        Public Property HttpStatus() As HttpStatusCode
            Get
                Return Me._HttpStatus
            End Get
            Set(value As HttpStatusCode)
                Me._HttpStatus = value
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Public constructor without parameters
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Public constructor with the status and the message
        ''' </summary>
        ''' <param name="status">Http status to be sent</param>
        ''' <param name="message">Message text</param>
        Public Sub New(status As HttpStatusCode, message As String)
            MyBase.New(message)
            Me.HttpStatus = status
        End Sub

        ''' <summary>
        ''' Public constructor with the status and the message
        ''' </summary>
        ''' <param name="status">Http status to be sent</param>
        ''' <param name="message">Message text</param>
        ''' <param name="inner">Inner exception</param>
        Public Sub New(status As HttpStatusCode, message As String, inner As Exception)
            MyBase.New(message, inner)
            Me.HttpStatus = status
        End Sub

#End Region

    End Class

End Namespace
