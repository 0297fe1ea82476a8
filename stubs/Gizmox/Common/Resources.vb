' Stand-in for Visual WebGUI (Gizmox.WebGUI.Common.Resources): handles of the images and files that the
' browser fetched from the server. Here each handle gives a System.Drawing image, so it can be assigned
' wherever the forms assign it to an Image property.
Imports System.Drawing
Imports System.IO
Imports System.Reflection

Namespace Gizmox.WebGUI.Common.Resources

    ''' <summary>
    ''' A resource that the page shows; converts to the image it holds (a small blank image when there is none),
    ''' as 32-bit ARGB, which Mono draws on the screen as it draws no 24-bit image (JPEG, RGB PNG).
    ''' </summary>
    Public MustInherit Class ResourceHandle

        Private _image As Image

        ''' <summary>The bytes of the resource, or Nothing when it is missing.</summary>
        Protected MustOverride Function GetBytes() As Byte()

        Public Function ToImage() As Image
            If _image Is Nothing Then
                Dim bytes = GetBytes()
                Try
                    _image = If(bytes Is Nothing OrElse bytes.Length = 0, Nothing, New Bitmap(Image.FromStream(New MemoryStream(bytes))))
                Catch ex As ArgumentException
                    _image = Nothing
                End Try
                If _image Is Nothing Then _image = New Bitmap(16, 16)
            End If
            Return _image
        End Function

        Public Shared Widening Operator CType(handle As ResourceHandle) As Image
            Return If(handle Is Nothing, Nothing, handle.ToImage())
        End Operator

    End Class

    ''' <summary>The embedded resource of an assembly whose name ends with the given file name.</summary>
    Public Class AssemblyResourceHandle
        Inherits ResourceHandle

        Private ReadOnly _assembly As Assembly
        Private ReadOnly _name As String

        Public Sub New(asm As Assembly, name As String)
            _assembly = asm
            _name = name
        End Sub

        Protected Overrides Function GetBytes() As Byte()
            Dim resource = _assembly.GetManifestResourceNames().FirstOrDefault(Function(n) n.EndsWith(_name, StringComparison.OrdinalIgnoreCase))
            If resource Is Nothing Then Return Nothing
            Using s = _assembly.GetManifestResourceStream(resource), m As New MemoryStream()
                s.CopyTo(m)
                Return m.ToArray()
            End Using
        End Function

    End Class

    ''' <summary>An icon of the theme, named by its file (relative to the program's folder).</summary>
    Public Class IconResourceHandle
        Inherits ResourceHandle

        Private ReadOnly _name As String

        Public Sub New(name As String)
            _name = name
        End Sub

        Protected Overrides Function GetBytes() As Byte()
            Dim path = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _name)
            Return If(_name <> "" AndAlso File.Exists(path), File.ReadAllBytes(path), Nothing)
        End Function

    End Class

    ''' <summary>A file the user uploaded: the path where the server reads it (FileName) and the name it had on the client.</summary>
    Public Class HttpPostedFileHandle
        Inherits ResourceHandle

        Public Sub New(fileName As String, postedFileName As String)
            Me.FileName = fileName
            Me.PostedFileName = postedFileName
        End Sub

        Public ReadOnly Property FileName As String
        Public ReadOnly Property PostedFileName As String

        Protected Overrides Function GetBytes() As Byte()
            Return File.ReadAllBytes(FileName)
        End Function

    End Class

End Namespace
