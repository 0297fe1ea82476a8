Imports System.Text
Imports Nancy
Imports Nancy.Responses.Negotiation
Imports System.IO


Namespace WebAPI
Public Class MyResponses
	Public Shared Function EnviarMensagemSucesso(ByVal msg As String, Optional status As HttpStatusCode = 200) As Response
		Return New Response() With {
						.StatusCode = status,
						.ContentType = "text/plain",
						.Contents = Sub(s)
										Using writer As StreamWriter = New StreamWriter(s, Encoding.UTF8)
											writer.AutoFlush = True
											writer.Write(msg)
										End Using
									End Sub
					   }
	End Function

	Public Shared Function ReturnError(ByVal ex As Exception) As Response
		Dim status As HttpStatusCode = 400
		If TypeOf ex Is GalmelioMaisApiException Then status = CType(ex, GalmelioMaisApiException).HttpStatus

		Return New Response() With {
						.StatusCode = status,
						.ContentType = "text/plain",
						.Contents = Sub(s)
										Using writer As StreamWriter = New StreamWriter(s, Encoding.UTF8)
											writer.AutoFlush = True
											writer.Write(ex.Message)
										End Using
									End Sub
					   }
	End Function

	Public Shared Function Image(ByVal content As Byte(), Optional ByVal contentType As String = "image/jpeg") As Response
		Return New Response() With {
						.StatusCode = HttpStatusCode.OK,
						.ContentType = contentType,
						.Contents = Sub(stream)
										Using writter As BinaryWriter = New BinaryWriter(stream)
											writter.Write(content)
										End Using
									End Sub
					   }
	End Function

End Class
End Namespace
