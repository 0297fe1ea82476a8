' Stand-in for the maker's library InovarDestaques: an image the page shows, read from the table Ficheiros
' (the file whose Nome is the key) of the database of a connection string.
Imports Gizmox.WebGUI.Common.Resources

Namespace InovarDestaques

    Public Class DBFileResourceHandler
        Inherits ResourceHandle

        Private ReadOnly chave As String
        Private ReadOnly cs As String

        Public Sub New(key As String, connString As String)
            chave = key
            cs = connString
        End Sub

        ''' <summary>The bytes of the file, or Nothing when there is none.</summary>
        Protected Overrides Function GetBytes() As Byte()
            Return Ficheiro(cs, chave)
        End Function

        Friend Shared Function Ficheiro(cs As String, nome As String) As Byte()
            BaseDados.CriarTabelas(cs)
            Dim dt = BaseDados.Consultar(cs, "SELECT Ficheiro FROM Ficheiros WHERE Nome = @p0 AND Ficheiro IS NOT NULL", nome)
            Return If(dt.Rows.Count = 0, Nothing, DirectCast(dt.Rows(0)(0), Byte()))
        End Function

    End Class

End Namespace
