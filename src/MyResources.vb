' Builds resource handles for images and icons embedded in the running assembly, using each enum
' value's description as the resource name. It also writes byte arrays out to temporary files.
Imports Gizmox.WebGUI.Common.Resources
Imports InovarMais.Core.Extensions
Imports System.IO

Friend Class MyResources
    ''' <summary>
    ''' Captured once; every handle points at this assembly's embedded resources.
    ''' </summary>
    Private Shared ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()

    Friend Shared Function GetIcon(icon As MyResourcesIcons) As AssemblyResourceHandle
        Return GetHandle(icon.GetDescription())
    End Function

    Friend Shared Function GetImage(image As MyResourcesImages) As AssemblyResourceHandle
        Return GetHandle(image.GetDescription())
    End Function

    Private Shared Function GetHandle(file As String) As AssemblyResourceHandle
        Return New AssemblyResourceHandle(ass, file)
    End Function

    ''' <summary>
    ''' Returns the path of a new temp file holding the bytes, or "" if creating or writing it
    ''' throws.
    ''' </summary>
    Public Shared Function GetTempPath(file() As Byte) As String
        Dim arquivoTemporario As String
        Try
            arquivoTemporario = IO.Path.GetTempFileName()
            IO.File.WriteAllBytes(arquivoTemporario, file)
            Return arquivoTemporario
        Catch
            Return ""
        End Try
    End Function
End Class
