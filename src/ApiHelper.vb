Imports System.IO
Imports System.Net

Public Class ApiHelper

    Private Shared Function GetRequest(ByVal url As String) As WebRequest

        Dim request = DirectCast(System.Net.WebRequest.Create(url), HttpWebRequest)
        request.UseDefaultCredentials = True
        request.Proxy = System.Net.WebRequest.GetSystemWebProxy()
        request.ContentType = "application/json"
        request.Accept = "application/json"
        Return request
    End Function

    Public Shared Function GetResponse(ByVal url As String) As String
        Dim request As WebRequest = GetRequest(url)

        request.Method = "GET"
        Dim body As String

        Using response = DirectCast(request.GetResponse(), WebResponse)
            Using reader As Stream = response.GetResponseStream()
                Using strReader = New StreamReader(reader)
                    body = strReader.ReadToEnd()
                    Return body
                End Using
            End Using
        End Using
    End Function

    Public Shared Sub PostResponse(ByVal url As String, ByVal jsonData As String)
        Dim request As WebRequest = GetRequest(url)

        request.Method = "POST"
        Using writer = request.GetRequestStream()
            Using strWriter = New StreamWriter(writer)
                strWriter.Write(jsonData)
                strWriter.Flush()
            End Using
        End Using

        Using response = request.GetResponse()
            Using reader = response.GetResponseStream()
                Using strReader = New StreamReader(reader)
                    strReader.ReadToEnd()
                End Using
            End Using
        End Using
    End Sub
End Class
