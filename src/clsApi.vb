Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json


Public Class clsApi

    ''' <summary>
    ''' Shared by every instance, so the token is fetched once and reused until the API refuses it.
    ''' </summary>
    Protected Shared token As String = ""

    Sub New()


    End Sub

    Function checkApi() As String

        Dim api_url As String = clsPref.getInstance(Application.StartupPath()).getParam("api_url")
        Dim api_login As String = clsPref.getInstance(Application.StartupPath()).getParam("api_login")
        Dim api_password As String = clsPref.getInstance(Application.StartupPath()).getParam("api_password")

        ' All three settings are required; any one left empty means nothing is set up, so an empty
        ' path is returned.
        If api_url = "" OrElse api_login = "" OrElse api_password = "" Then

            Return ""
        End If


        ' This must run before the request is built, because the Authorization header reads the
        ' token.
        checkToken()
        Dim download_directory As String = clsPref.getInstance(Application.StartupPath()).getParam("download_directory")
        ' Create the HTTP request object
        Dim request As WebRequest = WebRequest.Create(api_url & "/rest/V1/erpcloudautoprint")
        request.Method = "GET"

        ' Set the authorization bearer token in the request header
        request.Headers.Add("Authorization", "Bearer " & token)

        request.PreAuthenticate = True

        ' Non-success HTTP statuses throw a WebException here; a refused token is dropped, so the
        ' next poll fetches a new one.
        Dim res As HttpWebResponse
        Try
            res = request.GetResponse()
        Catch ex As WebException When TypeOf ex.Response Is HttpWebResponse AndAlso CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.Unauthorized
            token = ""
            Throw
        End Try

        Dim stream As New StreamReader(res.GetResponseStream)
        Dim str = stream.ReadToEnd
        res.Close()

        ' Parse the JSON response
        Dim jsonResponse As Object = JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(str)

        ' Access the "item" field and retrieve the file name and file content
        Dim fileName As String = jsonResponse("item")("file_name")
        ' The content arrives base64-encoded; malformed text throws a FormatException.
        Dim fileContent As Byte() = Convert.FromBase64String(jsonResponse("item")("file_content"))

        ' Keep only the name part so the file always lands in the download directory
        fileName = Path.GetFileName(fileName)


        ' Save the file to disk
        If fileName <> "" AndAlso fileContent.Length > 0 Then
            File.WriteAllBytes(download_directory & "\" & fileName, fileContent)
            Return download_directory & "\" & fileName
        End If
        Return ""

    End Function

    Sub checkToken()

        If token <> "" Then

            Return
        End If

        Dim api_url As String = clsPref.getInstance(Application.StartupPath()).getParam("api_url")
        Dim api_login As String = clsPref.getInstance(Application.StartupPath()).getParam("api_login")
        Dim api_password As String = clsPref.getInstance(Application.StartupPath()).getParam("api_password")

        Dim credentials As String = JsonConvert.SerializeObject(New Dictionary(Of String, String) From {{"username", api_login}, {"password", api_password}})

        Dim request As WebRequest = WebRequest.Create(api_url & "/rest/V1/integration/admin/token")
        request.Method = "POST"
        request.ContentType = "application/json"
        Dim requestStream As Stream = request.GetRequestStream()
        requestStream.Write(Encoding.UTF8.GetBytes(credentials), 0, Encoding.UTF8.GetBytes(credentials).Length)
        requestStream.Close()

        Dim res As HttpWebResponse = request.GetResponse()

        Dim stream As New StreamReader(res.GetResponseStream)
        ' The token endpoint answers with a JSON string literal, so stripping quotes turns
        ' "abc123" into abc123.
        token = stream.ReadToEnd.Replace("""", "")
        res.Close()

        ' An empty reply throws instead of caching an empty token.
        If token = "" Then
            Throw New Exception("Unable to get token")
        End If


        Console.WriteLine("Token received")

    End Sub

End Class
