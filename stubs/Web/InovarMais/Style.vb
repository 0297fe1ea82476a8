' Stand-in for the maker's user-interface library InovarMais.Core.Web.Style: the styler. The application
' declares its styles as classes (IStyle, usually BaseStyle(Of T)); Styler.EnableWith finds them in the
' application's assembly and applies them to each form and user control, and to every control in it,
' when it loads. A style applies its defaults to the controls of its type, then the private method named
' by the control's CustomTemplate; "already_styled" leaves a control as it is.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Gizmox.WebGUI.Forms
Imports Gizmox.WebGUI.Hosting
Imports SWF = System.Windows.Forms

Namespace InovarMais.Core.Web.Style

    Public Interface IStyle
        ''' <summary>Styles the control unless this style has styled it already.</summary>
        Sub Apply(c As Control)
        ''' <summary>Styles the control again.</summary>
        Sub ForceApply(c As Control)
    End Interface

    Public MustInherit Class BaseStyle(Of T As Control)
        Implements IStyle

        Private ReadOnly _styled As New ConditionalWeakTable(Of Control, Object)

        ''' <summary>The defaults of every control of type T.</summary>
        Protected MustOverride Sub ApplyDefaultStyles(c As T)

        Public Sub Apply(c As Control) Implements IStyle.Apply
            Dim styled As Object = Nothing
            If Not _styled.TryGetValue(c, styled) Then ForceApply(c)
        End Sub

        Public Sub ForceApply(c As Control) Implements IStyle.ForceApply
            If Not TypeOf c Is T OrElse c.CustomTemplate = "already_styled" Then Return
            _styled.Remove(c)
            _styled.Add(c, Nothing)
            ApplyDefaultStyles(CType(c, T))
            If String.IsNullOrEmpty(c.CustomTemplate) Then Return
            Dim template = Me.GetType().GetMethod(c.CustomTemplate, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
            If template IsNot Nothing AndAlso template.GetParameters().Length = 1 Then template.Invoke(Me, {c})
        End Sub

    End Class

    Public NotInheritable Class Styler

        Private Shared _styles As New List(Of IStyle)

        ''' <summary>Uses the styles (the IStyle classes) of the assembly from now on.</summary>
        Public Shared Sub EnableWith(asm As Assembly)
            If _styles.Count = 0 Then AddHandler DesktopHost.ControlLoading, AddressOf Apply
            _styles = asm.GetTypes().
                Where(Function(t) GetType(IStyle).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing).
                Select(Function(t) CType(Activator.CreateInstance(t), IStyle)).ToList()
        End Sub

        ''' <summary>Styles the control and the controls in it that are not styled yet.</summary>
        Private Shared Sub Apply(c As Control)
            For Each s In _styles
                s.Apply(c)
            Next
            For Each child In Children(c)
                Apply(child)
            Next
        End Sub

        ''' <summary>Styles the control and the controls in it again (for controls made after their form loaded).</summary>
        Public Shared Sub ForceApply(c As Control)
            For Each s In _styles
                s.ForceApply(c)
            Next
            For Each child In Children(c)
                ForceApply(child)
            Next
        End Sub

        Private Shared Function Children(c As Control) As List(Of Control)
            Return CType(c, SWF.Control).Controls.OfType(Of Control)().ToList()
        End Function

    End Class

    Public Module StyleExtensions
        ''' <summary>Styles the control and the controls in it again.</summary>
        <Extension>
        Public Sub ForceApply(c As Control)
            Styler.ForceApply(c)
        End Sub
    End Module

End Namespace
