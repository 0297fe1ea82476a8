''' <summary>
''' A theme that inherits the WebGUI Default theme unchanged.
''' </summary>
Public Class ThemePAA
    Inherits Gizmox.WebGUI.Forms.Themes.Default

    Private Sub InitializeComponent()

    End Sub


End Class
