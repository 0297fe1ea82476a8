''' <summary>A screen that Inicial opens from a menu: Populate fills it when it is shown.</summary>
Public Interface ImMenu
    Sub Populate()
End Interface
