Imports System.Net

Namespace Web
    ''' <summary>
    ''' One GET request, made when the instance is created. A failure is kept in Exception; when
    ''' the server answered with an error, StatusCode and ResponseText hold its answer.
    ''' </summary>
    Public Class HttpRequest
        Public ReadOnly Property ResponseText As String = String.Empty
        Public ReadOnly Property StatusCode As HttpStatusCode
        Public ReadOnly Property Exception As Exception

        Public Sub New(Url As String, Optional Timeout As Integer = 100000)
            Try
                Dim req As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
                req.Timeout = Timeout
                Using resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
                    StatusCode = resp.StatusCode
                    ResponseText = ReadText(resp)
                End Using
            Catch ex As WebException
                Exception = ex
                If TypeOf ex.Response Is HttpWebResponse Then
                    Using resp As HttpWebResponse = CType(ex.Response, HttpWebResponse)
                        StatusCode = resp.StatusCode
                        ResponseText = ReadText(resp)
                    End Using
                End If
            Catch ex As Exception
                Exception = ex
            End Try
        End Sub

        Private Shared Function ReadText(resp As WebResponse) As String
            Using sr As New IO.StreamReader(resp.GetResponseStream())
                Return sr.ReadToEnd()
            End Using
        End Function
    End Class
End Namespace
