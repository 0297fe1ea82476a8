Imports System.IO
Imports System.Runtime.Remoting.Contexts
Imports InovarMais.Core
Imports InovarMais.Reporting.MergeDocument
Imports RestSharp
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing

Public Class Zip

#Region " Zip Code "

    ''' <summary>
    ''' Names the entries r_1, r_2 and so on in list order, with the extension added as given, so
    ''' ".pdf" gives r_1.pdf, r_2.pdf.
    ''' </summary>
    Public Shared Function CompressAll(ByVal lArray As List(Of Byte()), ByVal fileExtension As String) As Byte()
        Dim list = New List(Of String)
        For index = 1 To lArray.Count
            list.Add("r_" & index & fileExtension)
        Next
        Return CompressStreamsToByteArray(lArray, list)
    End Function

    Public Shared Function CompressStreamsToByteArray(ByVal lArray As List(Of Byte()), ByVal fileNames As List(Of String)) As Byte()

        ' Each byte array needs a name at the same index. Extra names are ignored, but too few
        ' names throws before anything is written.
        If fileNames.Count < lArray.Count Then
            Throw New Exception("Faltam nomes de ficheiro para o arquivo zipado a criar.")
        End If

        Using ms As MemoryStream = New MemoryStream()
            Using s As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(ms)
                For index = 0 To lArray.Count - 1
                    Dim binaryFile = lArray.Item(index)
                    Dim fileName = fileNames.Item(index)

                    Dim entry = New ICSharpCode.SharpZipLib.Zip.ZipEntry(fileName)
                    s.PutNextEntry(entry)
                    s.Write(binaryFile, 0, binaryFile.Length)
                    s.CloseEntry()
                Next
                ' Finish writes the zip's closing directory. Without it the bytes returned would
                ' not open as an archive.
                s.Finish()
                s.Close()
                ms.Close()
                ' MemoryStream.ToArray still returns the written bytes after the stream is closed.
                Return ms.ToArray()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' DeCompress
    ''' </summary>
    ''' <param name="zipFilePath">The zip file path.</param>
    ''' <param name="targetPath">The target path.</param>
    ''' <param name="password">The password.</param>
    Public Shared Sub DeCompress(ByVal zipFilePath As String, ByVal targetPath As String, ByVal password As String)
        'Create a ZipFile object that points to the input file.

        Dim zf As ICSharpCode.SharpZipLib.Zip.ZipFile = New ICSharpCode.SharpZipLib.Zip.ZipFile(zipFilePath)
        Dim InputStream As IO.Stream = Nothing
        Try

        'Set an optional password to be used for unzipping files.
        If Not String.IsNullOrEmpty(password) Then
            ' With no password set, only unencrypted entries can be read.
            zf.Password = password
        End If

        'Declare an InputStream instance and reuse it for every entry we extact. An InputStream
        'is responsible for extracting a given entry from the Archive file.

        'Now process each entry of the Archive file
        For Each theEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry In zf
            'Call the GetInputStream for the given entry. Notice we reuse the variable from one pass to another.
            InputStream = zf.GetInputStream(theEntry)

            'Call the ExtractFile method which is responsible for extracting the given file (or Directory) in the entry.
            ExtractFile(InputStream, theEntry, targetPath)
            InputStream.Dispose()
            InputStream = Nothing
        Next

        Finally
        'Finally close the stream
        If (Not (InputStream) Is Nothing) Then
            InputStream.Dispose()
        End If

        zf.Close()
        End Try
    End Sub

    ''' <summary>
    ''' DeCompress given file
    ''' </summary>
    ''' <param name="zipFilePath">The zip file path.</param>
    ''' <param name="targetPath">The target path.</param>
    Public Shared Sub DeCompress(ByVal zipFilePath As String, ByVal targetPath As String)
        DeCompress(zipFilePath, targetPath, "")
    End Sub

    ''' <summary>
    ''' DeCompress given file into its current folder.
    ''' </summary>
    ''' <param name="zipFilePath">The zip file path.</param>
    Public Shared Sub DeCompress(ByVal zipFilePath As String)
        ' With an empty target, entries are resolved against the process's current directory,
        ' which IsInsideFolder also uses as the base.
        DeCompress(zipFilePath, "", "")
    End Sub

    ''' <summary>
    ''' Extracts a given file from the Archive.
    ''' </summary>
    ''' <param name="inputstream">The inputstream.</param>
    ''' <param name="theEntry">The zip entry in the archived file.</param>
    ''' <param name="targetDir">The target path.</param>
    Private Shared Sub ExtractFile(ByVal inputStream As IO.Stream, ByVal theEntry As ICSharpCode.SharpZipLib.Zip.ZipEntry, ByVal targetDir As String)
        Dim relativePath As String = ""

        'Exctract the file name from the absolute path and keep its relative path
        'in the Zip file.
        If (IO.Path.IsPathRooted(theEntry.Name)) Then
            ' Strips a drive or leading separator so a rooted entry such as "C:\a\b.txt" lands at
            ' "a\b.txt" under the target.
            Dim pathRoot As String = IO.Path.GetPathRoot(theEntry.Name)
            relativePath = theEntry.Name.Substring(pathRoot.Length)
            relativePath = IO.Path.Combine(IO.Path.GetDirectoryName(relativePath), IO.Path.GetFileName(theEntry.Name))
        Else
            relativePath = theEntry.Name
        End If

        'Once we have the relative path of the file we combine it with target folder. This
        'will give us the absolute path of the new file to be created. Next we create
        'necessary folder in the target folder in the case that the file is nested in a folder
        Dim path As String = IO.Path.Combine(targetDir, relativePath)
        ' GetFullPath resolves ".." segments, so the check below sees where an entry like
        ' "..\x.txt" would really end up.
        Dim fullPath As String = System.IO.Path.GetFullPath(path)
        If Not IsInsideFolder(fullPath, targetDir) Then
            Throw New IO.IOException("A entrada '" & theEntry.Name & "' do arquivo zipado fica fora da pasta de destino.")
        End If
        Dim targetFileDirectory = IO.Path.GetDirectoryName(fullPath)

        If Not IO.Directory.Exists(targetFileDirectory) Then
            IO.Directory.CreateDirectory(targetFileDirectory)
        End If

        'We can extract only a file so we must to ensure that we don't attempt
        'to create a directory with this method.
        If Not String.IsNullOrEmpty(relativePath) And IO.Path.GetFileName(relativePath) <> "" Then
            'Finally we create a stream for the destination file and copy the inputstream to the output stream.
            Using streamWriter As IO.FileStream = New IO.FileStream(path, IO.FileMode.Create, IO.FileAccess.Write)
                'Copy the stream into the file.
                CopyStreams(inputstream, streamWriter)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Checks whether a full path lies within the given folder (current folder when empty).
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal fullPath As String, ByVal folder As String) As Boolean
        Dim baseDir As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(folder), ".", folder))
        ' Trailing separators are trimmed so that "C:\out\" and "C:\out" count as the same folder.
        baseDir = baseDir.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        Dim candidate As String = fullPath.TrimEnd(IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar)
        ' Adding the separator before StartsWith stops "C:\out2\f" from matching base "C:\out".
        ' The comparison ignores case.
        Return String.Equals(candidate, baseDir, StringComparison.OrdinalIgnoreCase) OrElse
            candidate.StartsWith(baseDir & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Copy data from input stream to output stream
    ''' </summary>
    Private Shared Sub CopyStreams(ByVal source As IO.Stream, ByVal destination As IO.Stream)
        ' A VB array bound is the highest index, so this buffer holds 8193 bytes.
        Dim buf() As Byte = New [Byte](8192) {}

        While True
            Dim srcSize As Integer = source.Read(buf, 0, buf.Length)
            ' Read returns 0 only at the end of the stream.
            If srcSize <= 0 Then
                Exit While
            End If

            destination.Write(buf, 0, srcSize)
        End While

        destination.Flush()
    End Sub

#End Region

End Class

''' <summary>
''' ver JMsgBox para mias botões. Esta classe só suporta um botão Ok.
''' </summary>
Public Class MyMsgBig
    Inherits Object

    Friend Shared Sub W(body As String, subject As String, fileName As String)
        W(body, subject, Nothing, fileName)
    End Sub

    Friend Shared Sub W(body As String, subject As String)
        W(body, subject, Nothing, "")
    End Sub

    Friend Shared Sub W(body As String, closed As Action)
        W(body, "AVISO", closed, "")
    End Sub

    Friend Shared Sub W(body As String)
        W(body, "AVISO", Nothing, "")
    End Sub

    ''' <summary>
    ''' Lines are joined into one message, for example {"a","b"} becomes "a", a new line, then "b".
    ''' </summary>
    Friend Shared Sub W(body As IEnumerable(Of String), Optional separator As String = vbNewLine)
        W(String.Join(separator, body))
    End Sub

    ''' <summary>
    ''' The shorter overloads default to the subject "AVISO", no close callback and no file name.
    ''' </summary>
    Friend Shared Sub W(body As String, subject As String, closed As Action, fileName As String)

        Dim msgbox = New MyOwnMessageBoxBig()
        msgbox.SetMessage(body)
        msgbox.SetTitle(subject)

        If String.IsNullOrEmpty(fileName) = False Then msgbox.SetFileName(fileName)
        ' The callback runs when the form closes and does not receive the event arguments.
        If closed IsNot Nothing Then AddHandler msgbox.FormClosed, Sub() closed.Invoke()
        msgbox.ShowDialog()
    End Sub

End Class
