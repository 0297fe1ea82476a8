Namespace Data.Updates

    ''' <summary>
    ''' Runs a numbered update once per database: the table SchemaUpdate records each update
    ''' that ran (Estado Ok) or failed (Estado Failed, with the error; it is tried again).
    ''' </summary>
    Friend Class Registo

        Friend Shared Function Aplica(nome As String, passo As Action) As State
            ' The register itself lives in the infrastructure schema.
            Migrations.RunScript("00_infra.sql")

            Dim estado = SQL.S(BdItem.Basico, "SELECT Estado FROM SchemaUpdate WHERE Nome = @nome", New SqlParameter("@nome", nome))
            If estado IsNot Nothing AndAlso CInt(estado) = State.Ok Then Return State.NothingToDo

            Try
                passo()
            Catch ex As Exception
                Grava(nome, State.Failed, ex.Message)
                Return State.Failed
            End Try
            Grava(nome, State.Ok, Nothing)
            Return State.Ok
        End Function

        Private Shared Sub Grava(nome As String, estado As State, detalhe As String)
            SQL.X(BdItem.Basico, "INSERT INTO SchemaUpdate (Nome, AplicadoEm, Estado, Detalhe) VALUES (@nome, NOW(), @estado, @detalhe) " &
                                 "ON DUPLICATE KEY UPDATE AplicadoEm = VALUES(AplicadoEm), Estado = VALUES(Estado), Detalhe = VALUES(Detalhe)",
                  New SqlParameter("@nome", nome), New SqlParameter("@estado", CInt(estado)), New SqlParameter("@detalhe", detalhe))
        End Sub

    End Class

End Namespace
