' Stand-in for the maker's notice server and for any feed's web host, which can't be had here.
' It answers GET and HEAD on 127.0.0.1 with files from a data folder chosen by the request path
' (a path ending in "/" serves that folder's index.xml), and 404 for a missing file. Requests in
' proxy form (GET http://host/path?query), which Mono sends when http_proxy points here, are
' answered the same way, whatever the host.
' Usage: NoticeServer.exe <port> <data folder>
Module Program

    Function Main(ByVal args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: NoticeServer.exe <port> <data folder>")
            Return 2
        End If
        Dim dataFolder As String = Path.GetFullPath(args(1))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & Integer.Parse(args(0)).ToString() & "/")
        listener.Start()
        Console.WriteLine("serving " & dataFolder & " on port " & args(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context, dataFolder)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Function

    ''' <summary>
    ''' Maps the request path to a file under the data folder and sends it.
    ''' </summary>
    Private Sub Answer(ByVal context As HttpListenerContext, ByVal dataFolder As String)
        Dim requestPath As String = Uri.UnescapeDataString(context.Request.Url.AbsolutePath)
        If requestPath.EndsWith("/") Then
            requestPath = requestPath & "index.xml"
        End If
        Dim filePath As String = Path.GetFullPath(Path.Combine(dataFolder, requestPath.TrimStart("/"c)))
        Dim response As HttpListenerResponse = context.Response
        Console.WriteLine(context.Request.HttpMethod & " " & context.Request.RawUrl)
        If Not filePath.StartsWith(dataFolder) OrElse Not File.Exists(filePath) Then
            response.StatusCode = 404
            response.Close()
            Return
        End If
        Dim body As Byte() = File.ReadAllBytes(filePath)
        response.ContentType = "application/xml; charset=utf-8"
        response.ContentLength64 = body.Length
        If context.Request.HttpMethod <> "HEAD" Then
            response.OutputStream.Write(body, 0, body.Length)
        End If
        response.Close()
    End Sub

End Module
