''' <summary>
''' Marks a style method of the stylers (Estilos.vb) as a template that the designer offers for the
''' CustomTemplate property, one attribute per template name.
''' </summary>
<AttributeUsage(AttributeTargets.Method)>
Public MustInherit Class ExtendedPropertyTextAttribute
    Inherits Attribute

End Class

''' <summary>
''' A marker with no members: the class itself is the template name, so code that finds it on a
''' method tells templates apart by type, not by any value. It takes the base's method-only usage,
''' since AttributeUsage is inherited by derived attribute classes. With AllowMultiple left at its
''' default, a method carries each marker at most once, though it may carry several different
''' markers.
''' </summary>
Public Class ExtendedPropertyText_PopUp : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_PopUp3D : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_Header : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_BackTopPanelSchedule : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_PanelPopUp : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_TopPanelSchedule : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_pnlHelp : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_TextoDestacado : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_Normal : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_DataGridViewHeader : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_LabelSchedule : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_ErrorText : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_BothScroolBars : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_FullRowSelect : Inherits ExtendedPropertyTextAttribute : End Class
Public Class ExtendedPropertyText_AllowUserToInsertAndDelete : Inherits ExtendedPropertyTextAttribute : End Class
''' <summary>
''' Like every marker above, it is only allowed on methods, so placing it on a class or property
''' fails at compile time.
''' </summary>
Public Class ExtendedPropertyText_DataGridViewProposta : Inherits ExtendedPropertyTextAttribute : End Class
