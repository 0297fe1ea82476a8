Imports InovarMais.Core
Imports InovarMais.Core.Shared
Imports PAAServices.Escolas
Imports PAAServices.DadosEscola


Public Class AplicacaoLoader

	Public Shared Sub Load()

		Dim config = DadosEscolaService.Get
		If config.Nome = "" Then
			Dim infoAgrup = InfoAgrupamentoService.Get
			CalneVex.AppSession.InfoEscola = New AppSession.Escola With {
				.Nome = infoAgrup.Nome,
				.Morada = infoAgrup.Morada,
				.Telefone = infoAgrup.Telefone,
				.Telemovel = infoAgrup.Telemovel,
				.Fax = infoAgrup.Fax
			}
		Else
			CalneVex.AppSession.InfoEscola = New AppSession.Escola With {
				.Nome = config.Nome,
				.Morada = config.Morada,
				.Telefone = config.Telefone,
				.Telemovel = "",
				.Fax = config.Fax
			}
		End If

		AppSession.temAluno = CheckCnnAlunos()
		AppSession.temProfissional = CheckCnnProfissional()
		AppSession.temRecorrente = CheckCnnRecorrente()
		AppSession.temEFA = CheckCnnEFA()

	End Sub


	Private Shared Function CheckCnnAlunos() As Boolean
		Try
			SQL.Q(BdItem.PAAAlunos, "SELECT TOP(1) * FROM M_Turma", SQL.EmptyParam())
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

	Private Shared Function CheckCnnProfissional() As Boolean
		Try
			SQL.Q(BdItem.PAProfissionais, "SELECT TOP(1) * FROM M_Turma", SQL.EmptyParam())
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

	Private Shared Function CheckCnnRecorrente() As Boolean
		Try
			SQL.Q(BdItem.PAARecorrentes, "SELECT TOP(1) * FROM M_Turma", SQL.EmptyParam())
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function

	Private Shared Function CheckCnnEFA() As Boolean
		Try
			SQL.Q(BdItem.PAAEFA, "SELECT TOP(1) * FROM M_Turma", SQL.EmptyParam())
		Catch ex As Exception
			Return False
		End Try
		Return True
	End Function


End Class
