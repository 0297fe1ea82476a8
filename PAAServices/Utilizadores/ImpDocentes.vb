Imports System.Web.Security

Namespace Utilizadores

    ''' <summary>
    ''' Teachers' import: the teacher's record (table Professor) and the teacher's login in the
    ''' Membership store, linked by the teacher's NIF (or, in the Madeira variant, the BI, which
    ''' is also the login there).
    ''' </summary>
    Public Class ImpDocentes

        ''' <summary>
        ''' True when the login belongs to someone else than the teacher with this NIF (an empty
        ''' NIF: when the login exists at all).
        ''' </summary>
        Public Shared Function CheckIfLoginIsInUse(login As String, nif As String) As Boolean
            Dim u = Membership.GetUser(login, False)
            If u Is Nothing Then Return False
            If String.IsNullOrEmpty(nif) Then Return True
            Dim dono = SQL.S(BdItem.Basico, "SELECT Nif FROM Professor WHERE IdUtilizador = @id LIMIT 1", New SqlParameter("@id", CInt(u.ProviderUserKey)))
            Return dono Is Nothing OrElse CStr(dono) <> nif
        End Function

        ''' <summary>
        ''' Creates the teacher's record, or updates the one with the same NIF (the same BI when the
        ''' NIF is empty). The callers always pass 1, False, 0, False for the four values after the
        ''' BI; what they stand for is not shown by the callers, so they are not stored.
        ''' </summary>
        Public Shared Sub GravaDocente(nome As String, nomeAbreviado As String, nif As String, email As String, telefone As String, bi As String,
                                       a As Integer, b As Boolean, c As Integer, d As Boolean, utilizador As String)
            Dim id = IdProfessor(nif, bi)
            Dim p = {New SqlParameter("@id", id), New SqlParameter("@nome", nome), New SqlParameter("@abreviado", nomeAbreviado),
                     New SqlParameter("@nif", If(nif, "")), New SqlParameter("@bi", If(bi, "")), New SqlParameter("@email", If(email, "")),
                     New SqlParameter("@telefone", If(telefone, "")), New SqlParameter("@por", utilizador)}
            If id = 0 Then
                SQL.X(BdItem.Basico, "INSERT INTO Professor (Nome, NomeAbreviado, Nif, BI, Email, Telefone, AlteradoPor, AlteradoEm) " &
                                     "VALUES (@nome, @abreviado, @nif, @bi, @email, @telefone, @por, NOW())", p)
            Else
                SQL.X(BdItem.Basico, "UPDATE Professor SET Nome = @nome, NomeAbreviado = @abreviado, Nif = @nif, BI = @bi, Email = @email, " &
                                     "Telefone = @telefone, AlteradoPor = @por, AlteradoEm = NOW() WHERE Id = @id", p)
            End If
        End Sub

        ''' <summary>Creates the login of the teacher with this NIF, or updates its e-mail; stores the full name.</summary>
        Public Shared Sub UpsertUser(login As String, senha As String, nif As String, email As String, utilizador As String, nome As String)
            Upsert(IdProfessor(nif, ""), login, senha, email, utilizador, nome)
        End Sub

        ''' <summary>The same for the Madeira variant, where the teacher is known by the BI, which is the login.</summary>
        Public Shared Sub UpsertUserMadeira(login As String, senha As String, email As String, utilizador As String, nome As String)
            Upsert(IdProfessor("", login), login, senha, email, utilizador, nome)
        End Sub

        Private Shared Sub Upsert(idProfessor As Integer, login As String, senha As String, email As String, utilizador As String, nome As String)
            Dim u = Membership.GetUser(login, False)
            If u Is Nothing Then
                u = Membership.CreateUser(login, senha, email)
            Else
                u.Email = email
                Membership.UpdateUser(u)
            End If
            Dim idUtilizador = CInt(u.ProviderUserKey)
            If idProfessor <> 0 Then
                SQL.X(BdItem.Basico, "UPDATE Professor SET IdUtilizador = @idUtilizador WHERE Id = @id",
                      New SqlParameter("@idUtilizador", idUtilizador), New SqlParameter("@id", idProfessor))
            End If
            UtilizadorService.InsertUserName(nome, idUtilizador, utilizador)
            UserNameCache.AddItem(idUtilizador, nome)
        End Sub

        ''' <summary>The teacher with this NIF, or with this BI when the NIF is empty; 0 when none.</summary>
        Private Shared Function IdProfessor(nif As String, bi As String) As Integer
            Dim id As Object
            If Not String.IsNullOrEmpty(nif) Then
                id = SQL.S(BdItem.Basico, "SELECT Id FROM Professor WHERE Nif = @nif ORDER BY Id LIMIT 1", New SqlParameter("@nif", nif))
            ElseIf Not String.IsNullOrEmpty(bi) Then
                id = SQL.S(BdItem.Basico, "SELECT Id FROM Professor WHERE BI = @bi ORDER BY Id LIMIT 1", New SqlParameter("@bi", bi))
            Else
                Return 0
            End If
            Return If(id Is Nothing, 0, CInt(id))
        End Function

    End Class

End Namespace
