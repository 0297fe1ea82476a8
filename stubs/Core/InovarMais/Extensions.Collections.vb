' Stand-in for the maker's library InovarMais.Core (InovarMais.Core.Extensions.Collections): dictionary
' and list helpers.
Imports System.Runtime.CompilerServices

Namespace InovarMais.Core.Extensions.Collections

    Public Module Dictionaries

        ''' <summary>The value under the key, or the default when the key is absent.</summary>
        <Extension>
        Public Function [Try](Of TKey, TValue)(d As IDictionary(Of TKey, TValue), key As TKey, [default] As TValue) As TValue
            Dim valor As TValue = Nothing
            If key IsNot Nothing AndAlso d.TryGetValue(key, valor) Then Return valor
            Return [default]
        End Function

    End Module

    Public Module Lists

        ''' <summary>True when the value is one of the values.</summary>
        <Extension>
        Public Function IsIn(Of T)(value As T, ParamArray values() As T) As Boolean
            Return values.Contains(value)
        End Function

        <Extension>
        Public Function Join(valores As IEnumerable(Of String), separador As String) As String
            Return String.Join(separador, valores)
        End Function

    End Module

End Namespace
