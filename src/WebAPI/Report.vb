Imports Nancy
Imports Nancy.ModelBinding
Imports Nancy.Responses.Negotiation
Imports System.IO
Imports InovarDiretorApi.ReportsModule.ReportBuilders


Namespace WebAPI
Public Class Report : Inherits SecuredModule

	Sub New()
		Post("api/report") = Function(r) GetRelatorio()
		Post("api/report/plano") = Function(r) GetRelatorioPlano()
	End Sub

	Private Function GetRelatorio() As Response
		Dim OpcoesRelatorio = Me.Bind(Of OpcoesRelatorio)

		Dim gBuilder = New GeneratePAATurma
		Dim bReading As Byte() = gBuilder.Build(OpcoesRelatorio.anoLetivo, OpcoesRelatorio.idTurma, OpcoesRelatorio.app,
												OpcoesRelatorio.tipo, OpcoesRelatorio.proposta, OpcoesRelatorio.incluirNotas,
												OpcoesRelatorio.organizacao, OpcoesRelatorio.periodo, OpcoesRelatorio.periodoStr)
		Dim ms As New MemoryStream(bReading)
		Return Response.FromStream(ms, "application/octet-stream")
	End Function

	Private Function GetRelatorioPlano() As Negotiator
		Dim OpcoesRelatorio = Me.Bind(Of OpcoesRelatorio)

		Dim gBuilder = New GeneratePAATurmaObj()
		Dim result = gBuilder.Build(OpcoesRelatorio.anoLetivo, OpcoesRelatorio.idTurma, OpcoesRelatorio.app)
		Return Negotiate.WithStatusCode(HttpStatusCode.OK).WithContentType("application/json").WithModel(result)
	End Function

	Public Class OpcoesRelatorio
		Public Property idTurma As Integer
		Public Property app As InovarMais.Core.Shared.AppItem
		Public Property anoLetivo As Integer
		Public Property proposta As TipoDadosRelatorioPAA
		Public Property organizacao As OrganizacaoRelatorioPAA
		Public Property tipo As ImpressoesHelper.TipoDoc
		Public Property incluirNotas As Boolean
		Public Property periodo As Integer
		Public Property periodoStr As String
	End Class

End Class
End Namespace
