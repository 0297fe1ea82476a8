' Stand-in for the maker's user-interface library InovarMais.Core.Web: the bases of the application's
' forms and user controls over the Visual WebGUI stand-in, and the in-memory image handle.
Imports System.IO
Imports System.Web
Imports Gizmox.WebGUI.Common.Resources
Imports Gizmox.WebGUI.Hosting
Imports InovarMais.Core.Shared

Namespace InovarMais.Core.Web

    ''' <summary>The base of the application's forms.</summary>
    Public Class FormBase
        Inherits Gizmox.WebGUI.Forms.Form

        ''' <summary>The id of the user's web session (the identity of the session's bus subscribers).</summary>
        Public ReadOnly Property SessionId As String
            Get
                Return Session.SessionID
            End Get
        End Property

        ''' <summary>Sends the data to the user's browser as a download named fileName.</summary>
        Public Sub SendFile(data As Byte(), fileName As String, contentType As DownloadContentType)
            DesktopHost.Download(data, fileName)
        End Sub

        ''' <summary>Sends the file at the path to the user's browser as a download named fileName.</summary>
        Public Sub SendFile(path As String, fileName As String, contentType As DownloadContentType)
            DesktopHost.Download(File.ReadAllBytes(path), fileName)
        End Sub

    End Class

    ''' <summary>The base of the application's user controls.</summary>
    Public Class UserControlBase
        Inherits Gizmox.WebGUI.Forms.UserControl

        Public ReadOnly Property SessionId As String
            Get
                Return Session.SessionID
            End Get
        End Property

        Public Sub SendFile(data As Byte(), fileName As String, contentType As DownloadContentType)
            DesktopHost.Download(data, fileName)
        End Sub

        Public Sub SendFile(path As String, fileName As String, contentType As DownloadContentType)
            DesktopHost.Download(File.ReadAllBytes(path), fileName)
        End Sub

        ''' <summary>The folder of the web application on disk, ending with a separator.</summary>
        Public Function GetPhysicalWebPath() As String
            Return HttpRuntime.AppDomainAppPath
        End Function

    End Class

    ''' <summary>An image held in memory (the bytes of an image file).</summary>
    Public Class ImageResourceHandle
        Inherits ResourceHandle

        Private ReadOnly _bytes As Byte()

        Public Sub New(bytes As Byte(), name As String)
            _bytes = bytes
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String

        Protected Overrides Function GetBytes() As Byte()
            Return _bytes
        End Function

    End Class

End Namespace
