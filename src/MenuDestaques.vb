' Satisfies ImMenu with an empty Populate, so calling Populate has no effect.
Partial Public Class MenuDestaques
    Implements ImMenu

    Public Sub Populate() Implements ImMenu.Populate

    End Sub

End Class
