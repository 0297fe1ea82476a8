' Stand-in for Visual WebGUI (Gizmox.WebGUI.Forms): the upload dialog. ShowDialog shows an upload window
' and returns at once; when the user confirms the chosen files (text box "txtFiles", one path a line,
' filled by the "btnProcurar" button's file chooser; button "btnOK"), Files and File hold them and
' FileOk is raised.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports Gizmox.WebGUI.Common.Resources
Imports SWF = System.Windows.Forms

Namespace Gizmox.WebGUI.Forms

    Public Class OpenFileDialog
        Inherits System.ComponentModel.Component

        ''' <summary>Raised when the user has confirmed the files.</summary>
        Public Event FileOk As CancelEventHandler

        Public Property Filter As String
        Public Property Title As String
        Public Property Multiselect As Boolean
        ''' <summary>The largest file accepted, in kilobytes (0: any size).</summary>
        Public Property MaxFileSize As Integer
        Public Property Theme As String

        ''' <summary>The uploaded files: enumerating gives their paths (keys); Files(path) gives the file.</summary>
        Public ReadOnly Property Files As New UploadedFileCollection

        ''' <summary>The first uploaded file.</summary>
        Public ReadOnly Property File As HttpPostedFileHandle
            Get
                Return If(Files.Count > 0, Files(Files.Keys(0)), Nothing)
            End Get
        End Property

        Public Function ShowDialog() As SWF.DialogResult
            Dim window As New Form With {.Text = If(Title, "Carregar ficheiro"), .Size = New Drawing.Size(480, 200), .StartPosition = FormStartPosition.CenterScreen}
            Dim paths As New TextBox With {.Name = "txtFiles", .Multiline = True, .Dock = DockStyle.Fill}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 32, .FlowDirection = FlowDirection.RightToLeft}
            Dim ok As New Button With {.Name = "btnOK", .Text = "OK"}
            Dim choose As New Button With {.Name = "btnProcurar", .Text = "Procurar...", .AutoSize = True}
            AddHandler choose.Click, Sub()
                                         Using chooser As New SWF.OpenFileDialog With {.Filter = Filter, .Multiselect = Multiselect}
                                             If chooser.ShowDialog() = SWF.DialogResult.OK Then paths.Lines = chooser.FileNames
                                         End Using
                                     End Sub
            AddHandler ok.Click, Sub()
                                     Dim chosen = paths.Lines.Where(Function(l) l.Trim() <> "").Select(Function(l) l.Trim()).ToList()
                                     Dim tooLarge = chosen.FirstOrDefault(Function(f) MaxFileSize > 0 AndAlso New FileInfo(f).Length > MaxFileSize * 1024L)
                                     If tooLarge IsNot Nothing Then
                                         Hosting.DesktopHost.ShowMessage("O ficheiro """ & tooLarge & """ é maior do que " & MaxFileSize & " KB.")
                                         Return
                                     End If
                                     Files.Clear()
                                     For Each f In chosen
                                         Files.Add(f, New HttpPostedFileHandle(f, Path.GetFileName(f)))
                                     Next
                                     window.Close()
                                     RaiseEvent FileOk(Me, New CancelEventArgs())
                                 End Sub
            buttons.Controls.Add(ok)
            buttons.Controls.Add(choose)
            window.Controls.Add(paths)
            window.Controls.Add(buttons)
            Return window.ShowDialog()
        End Function

        Public Class UploadedFileCollection
            Inherits NameObjectCollectionBase

            Default Public ReadOnly Property Item(path As String) As HttpPostedFileHandle
                Get
                    Return CType(BaseGet(path), HttpPostedFileHandle)
                End Get
            End Property

            Friend Sub Add(path As String, file As HttpPostedFileHandle)
                BaseAdd(path, file)
            End Sub

            Friend Sub Clear()
                BaseClear()
            End Sub
        End Class

    End Class

End Namespace
