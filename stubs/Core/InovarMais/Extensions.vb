' Stand-in for the maker's library InovarMais.Core (InovarMais.Core.Extensions): general extension
' modules for enums, dates, strings and objects.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Text.RegularExpressions

Namespace InovarMais.Core.Extensions

    Public Module Enums

        ''' <summary>The text of the value's Description attribute, or its name when it has none.</summary>
        <Extension>
        Public Function GetDescription(value As [Enum]) As String
            Dim campo = value.GetType().GetField(value.ToString())
            Dim atributo = If(campo Is Nothing, Nothing, campo.GetCustomAttribute(Of DescriptionAttribute)())
            Return If(atributo Is Nothing, value.ToString(), atributo.Description)
        End Function

        ''' <summary>The value's name.</summary>
        <Extension>
        Public Function GetName(value As [Enum]) As String
            Return [Enum].GetName(value.GetType(), value)
        End Function

    End Module

    Public Module DateExt

        <Extension>
        Public Function To_ddmmyyyy_ZeroPadded(d As Date) As String
            ' The callers' shape: "03-10-2016" (the dates of an activity, "03-10-2016 das 08:00 às 17:00").
            Return d.ToString("dd-MM-yyyy", CultureInfo.InvariantCulture)
        End Function

        <Extension>
        Public Function To_ddmmyyyyhhmmss(d As Date) As String
            Return d.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>True when the date lies between the two dates, both included.</summary>
        <Extension>
        Public Function IsBetween(d As Date, inicio As Date, fim As Date) As Boolean
            Return d >= inicio AndAlso d <= fim
        End Function

    End Module

    ''' <summary>
    ''' Date helpers called qualified (Dates.X). A class rather than a module, so that IsDate does not compete with
    ''' Visual Basic's own IsDate where the namespace is imported.
    ''' </summary>
    Public NotInheritable Class Dates

        Private Sub New()
        End Sub

        Public Shared Function To_ddmmyyyy_ZeroPadded(d As Date) As String
            Return d.To_ddmmyyyy_ZeroPadded()
        End Function

        ''' <summary>True when the value is a date or text that converts to one (as CDate converts it).</summary>
        Public Shared Function IsDate(valor As Object) As Boolean
            Return Information.IsDate(valor)
        End Function

        ''' <summary>The seven days of the week of the date, from Monday (or from Sunday when comecaAoDomingo).</summary>
        Public Shared Function GetWeekDates(d As Date, comecaAoDomingo As Boolean) As List(Of Date)
            Dim primeiro = If(comecaAoDomingo, DayOfWeek.Sunday, DayOfWeek.Monday)
            Dim inicio = d.Date.AddDays(-((7 + d.DayOfWeek - primeiro) Mod 7))
            Return Enumerable.Range(0, 7).Select(Function(i) inicio.AddDays(i)).ToList()
        End Function

    End Class

    Public Module StringExt

        ''' <summary>The text without its diacritics (á becomes a, ç becomes c).</summary>
        <Extension>
        Public Function StripAccents(s As String) As String
            If s Is Nothing Then Return Nothing
            Dim sb As New StringBuilder()
            For Each c In s.Normalize(NormalizationForm.FormD)
                If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then sb.Append(c)
            Next
            Return sb.ToString().Normalize(NormalizationForm.FormC)
        End Function

        <Extension>
        Public Function FormatWith(format As String, ParamArray args() As Object) As String
            Return String.Format(format, args)
        End Function

        ''' <summary>The text without emoji: characters outside the basic plane, pictographic symbols and their joiners.</summary>
        <Extension>
        Public Function RemoveEmoji(s As String) As String
            If s Is Nothing Then Return Nothing
            Return Regex.Replace(s, "[\uD800-\uDFFF\u2600-\u27BF\uFE0F\u200D]", "")
        End Function

        <Extension>
        Public Function NullOrEmpty(s As String) As Boolean
            Return String.IsNullOrEmpty(s)
        End Function

    End Module

    Public Module Objects

        ''' <summary>A deep copy of the list: every object it reaches is copied, shared references stay shared.</summary>
        <Extension>
        Public Function DeepClone(Of T)(lista As List(Of T)) As List(Of T)
            Return CType(Copiar(lista, New Dictionary(Of Object, Object)(ReferenceComparer.Instancia)), List(Of T))
        End Function

        Private ReadOnly MemberwiseCloneMethod As MethodInfo =
            GetType(Object).GetMethod("MemberwiseClone", BindingFlags.Instance Or BindingFlags.NonPublic)

        Private Function Copiar(obj As Object, copiados As Dictionary(Of Object, Object)) As Object
            If obj Is Nothing Then Return Nothing
            Dim tipo = obj.GetType()
            If tipo.IsPrimitive OrElse tipo.IsEnum OrElse TypeOf obj Is String OrElse TypeOf obj Is Decimal OrElse
               TypeOf obj Is Date OrElse TypeOf obj Is [Delegate] OrElse TypeOf obj Is Type Then Return obj
            Dim copia As Object = Nothing
            If copiados.TryGetValue(obj, copia) Then Return copia

            If tipo.IsArray Then
                Dim original = DirectCast(obj, Array)
                Dim novo = DirectCast(original.Clone(), Array)
                copiados(obj) = novo
                If original.Rank = 1 AndAlso Not tipo.GetElementType().IsPrimitive Then
                    For i = original.GetLowerBound(0) To original.GetUpperBound(0)
                        novo.SetValue(Copiar(original.GetValue(i), copiados), i)
                    Next
                End If
                Return novo
            End If

            copia = MemberwiseCloneMethod.Invoke(obj, Nothing)
            copiados(obj) = copia
            Dim t = tipo
            While t IsNot Nothing
                For Each campo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    If campo.FieldType.IsPrimitive Then Continue For
                    campo.SetValue(copia, Copiar(campo.GetValue(obj), copiados))
                Next
                t = t.BaseType
            End While
            Return copia
        End Function

        Private Class ReferenceComparer
            Implements IEqualityComparer(Of Object)

            Public Shared ReadOnly Instancia As New ReferenceComparer()

            Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function

            Public Overloads Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class

    End Module

End Namespace
