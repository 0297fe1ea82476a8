' Stand-in for the maker's library InovarDestaques: the style names (CustomTemplate) the highlights
' editor gives its buttons, so the app's own styler dresses them.
Namespace InovarDestaques.Destaques

    Public Class Styler
        Public Property BtGravar As String
        Public Property BtNovoLogotipo As String
        Public Property BtApagarLogotipo As String
        Public Property BtPrevisualizar As String
    End Class

End Namespace
