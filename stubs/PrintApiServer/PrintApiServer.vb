' Stand-in for the print API server that clsApi polls, on 127.0.0.1:
'   PrintApiServer.exe PORT LOGIN PASSWORD QUEUE_FOLDER
' POST /rest/V1/integration/admin/token with {"username": LOGIN, "password": PASSWORD} answers a new
' token as a JSON string; GET /rest/V1/erpcloudautoprint with "Authorization: Bearer TOKEN" hands
' over the oldest file of QUEUE_FOLDER, base64-encoded, and takes it out of the queue.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

Module PrintApiServer
    Dim tokens As New List(Of String)

    Function Main(args As String()) As Integer
        If args.Length <> 4 Then
            Console.Error.WriteLine("usage: PrintApiServer.exe PORT LOGIN PASSWORD QUEUE_FOLDER")
            Return 1
        End If
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & args(0) & "/")

        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As HttpListenerRequest = context.Request
            Dim reply As Object = Nothing
            If request.HttpMethod = "POST" AndAlso request.Url.AbsolutePath = "/rest/V1/integration/admin/token" Then
                Dim credentials = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(New StreamReader(request.InputStream).ReadToEnd())
                If credentials("username") = args(1) AndAlso credentials("password") = args(2) Then
                    reply = Guid.NewGuid().ToString("N")
                    tokens.Add(reply)
                End If
            ElseIf request.HttpMethod = "GET" AndAlso request.Url.AbsolutePath = "/rest/V1/erpcloudautoprint" Then
                If tokens.Contains((request.Headers("Authorization") & "").Replace("Bearer ", "")) Then
                    reply = New With {.item = nextFile(args(3))}
                End If
            End If

            context.Response.StatusCode = If(reply Is Nothing, 401, 200)
            Dim body As Byte() = Encoding.UTF8.GetBytes(If(reply Is Nothing, "", JsonConvert.SerializeObject(reply)))
            context.Response.ContentType = "application/json"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        End While
    End Function

    ''' <summary>
    ''' Takes the oldest file out of the queue folder; an empty queue gives empty name and content.
    ''' </summary>
    Function nextFile(queue As String) As Object
        Dim oldest As FileInfo = New DirectoryInfo(queue).GetFiles().OrderBy(Function(f) f.LastWriteTimeUtc).ThenBy(Function(f) f.Name).FirstOrDefault()
        If oldest Is Nothing Then Return New With {.file_name = "", .file_content = ""}
        Dim content As Byte() = File.ReadAllBytes(oldest.FullName)
        oldest.Delete()
        Console.WriteLine("Handed over " & oldest.Name)
        Return New With {.file_name = oldest.Name, .file_content = Convert.ToBase64String(content)}
    End Function
End Module
