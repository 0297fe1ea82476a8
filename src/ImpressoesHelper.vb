''' <summary>
''' Defines a document-type enumeration and a shared helper that shortens two known audience-label
''' prefixes.
''' </summary>
Public Class ImpressoesHelper

    Public Enum TipoDoc As Integer
        PDF = 0
        Word = 1
        Excel = 2
    End Enum

    ''' <summary>
    ''' Each prefix is checked on its own, and Replace then swaps every occurrence, so "Encarregados
    ''' de educação 5A" becomes "EE 5A". Other text comes back unchanged, and Nothing throws.
    ''' </summary>
    Public Shared Function GetMiminalNameForPublicoAlvo(val As String) As String
        If val.StartsWith("Encarregados de educação") Then
            val = val.Replace("Encarregados de educação", "EE")
        End If
        If val.StartsWith("Pessoal não docente") Then
            val = val.Replace("Pessoal não docente", "Não docentes")
        End If

        Return val
    End Function

End Class
