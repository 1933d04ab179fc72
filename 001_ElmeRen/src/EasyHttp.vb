Imports System.Net
Imports System.Text
Imports System.IO

Public Class EasyHttp
    Enum HTTPMethod As Short
        HTTP_GET
        HTTP_POST
    End Enum
    Public Shared Property UserAgent As String = "Mozilla/5.0 (Windows NT 6.1; rv:11.0) Gecko/20100101 Firefox/11.0"

    ''' <summary>
    ''' Send the HTTP request.
    ''' </summary>
    ''' <param name="URL">The URL to which the request will be sent</param>
    ''' <param name="PostData">The data to be posted to the URL, only necessary when the HTTP method is POST. It is optional.</param>
    ''' <param name="Method">The method of the HTTP request, default value is GET.</param>
    ''' <param name="ContentType">The Content-Type for POST method, default value is application/x-www-form-urlencoded. It is optional.</param>
    Public Shared Function Send(ByVal URL As String, Optional ByVal PostData As String = "", Optional ByVal Method As HTTPMethod = HTTPMethod.HTTP_GET, Optional ByVal ContentType As String = "") As String
        Dim Request As HttpWebRequest = WebRequest.Create(URL)
        Dim Response As HttpWebResponse = Nothing
        Dim Reader As StreamReader = Nothing
        Dim DataStream As Stream = Nothing
        Dim ResponseStr As String = Nothing
        Dim EN As UTF8Encoding = New UTF8Encoding
        Dim PostDataBytes As Byte() = Nothing
        Dim cc As CookieContainer = New CookieContainer()

        'General HTTP Info
        With Request
            ' Enum names must keep their five-character "HTTP_" prefix, because it is cut off
            ' here: HTTP_GET becomes "GET" and HTTP_POST becomes "POST".
            .Method = Method.ToString.Substring(5)
            .UserAgent = EasyHttp.UserAgent
            ' The shared agent is reset after being copied, so a custom value set before a call
            ' applies to that one request only.
            EasyHttp.UserAgent = "Mozilla/5.0 (Windows NT 6.1; rv:11.0) Gecko/20100101 Firefox/11.0"
        End With

        'Add data in POST method
        If Method = HTTPMethod.HTTP_POST AndAlso PostData <> "" Then
            If ContentType = "" Then ContentType = "application/x-www-form-urlencoded"
            ' Sent as UTF-8 (without a byte order mark), so the byte count can exceed the
            ' character count.
            PostDataBytes = EN.GetBytes(PostData)

            With Request
                .ContentType = ContentType
                .ContentLength = PostDataBytes.Length
            End With

            Try
                DataStream = Request.GetRequestStream()
                DataStream.Write(PostDataBytes, 0, PostDataBytes.Length)
                DataStream.Close()
            Catch ex As Exception
                ' Failures come back as text starting with "Exception:" instead of being thrown,
                ' so callers must check that prefix.
                Return "Exception:" & ex.Message
            Finally
                If Not IsNothing(DataStream) Then
                    DataStream.Close()
                End If
            End Try
        End If

        'Get Response
        Try
            Response = Request.GetResponse()

            ' The body is decoded as UTF-8 whatever charset the server declares.
            Reader = New StreamReader(Response.GetResponseStream(), System.Text.Encoding.UTF8)
            ResponseStr = Reader.ReadToEnd()

        Catch ex As WebException
            ' Only WebException is turned into a string here; other exceptions still propagate.
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return "Exception:" & ex.Message
        Finally
            If Not IsNothing(Reader) Then
                Reader.Close()
            End If
        End Try

        Return ResponseStr

    End Function

End Class
