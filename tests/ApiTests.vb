Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts the print API stand-in on a free loopback port for these tests.
''' </summary>
Public Class ApiServer
    Implements IDisposable
    ''' <summary>
    ''' The port is chosen once, when the fixture is built, and is reused by every launch, including
    ''' the one after restart.
    ''' </summary>
    Public ReadOnly Url As String = "http://127.0.0.1:" & freePort()
    ''' <summary>
    ''' Files written here are handed over by the server oldest first, and each one is deleted from
    ''' the folder when it is handed over.
    ''' </summary>
    Public ReadOnly Queue As String = Path.Combine(Root, "queue")
    Private server As Process

    ''' <summary>
    ''' Binding to port 0 lets the system pick an unused loopback port; the listener is stopped at
    ''' once, so the port is only known to be free at that moment.
    ''' </summary>
    Shared Function freePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        freePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Sub New()
        Directory.CreateDirectory(Queue)
        launch()
    End Sub

    Sub launch()
        ' The login and password passed here must match the ones configure saves; the queue path
        ' is quoted because it may contain spaces.
        Dim start As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PrintApiServer.exe"),
                                          New Uri(Url).Port & " admin secret """ & Queue & """")
        start.UseShellExecute = False
        start.RedirectStandardOutput = True
        server = Process.Start(start)
        ' Reading the server's first output line waits until its listener has started, so no test
        ' sends a request before the port is open.
        server.StandardOutput.ReadLine()
    End Sub

    ''' <summary>
    ''' Points the program's API settings at the stand-in.
    ''' </summary>
    Function configure() As clsPref
        Dim pref As clsPref = clsPref.getInstance(Root)
        pref.saveParam("api_url", Url)
        pref.saveParam("api_login", "admin")
        pref.saveParam("api_password", "secret")
        Return pref
    End Function

    ''' <summary>
    ''' The new server process knows none of the tokens handed out before.
    ''' </summary>
    Sub restart()
        ' The old process must have exited before the relaunch, so the fixed port is free again
        ' when the new server binds it.
        Dispose()
        server.WaitForExit()
        launch()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class

''' <summary>
''' IClassFixture shares one ApiServer among these tests, so the queue folder and the issued tokens
''' carry over from one test to the next.
''' </summary>
Public Class ApiTests
    Implements IClassFixture(Of ApiServer)
    Private ReadOnly server As ApiServer

    Sub New(server As ApiServer)
        Me.server = server
    End Sub

    <Fact>
    Sub QueuedFileIsDownloadedAndPrintedByTheWatcher()
        Dim form = openMain()
        ' The settings are written after openMain because its resetPref blanks the three API
        ' settings.
        server.configure()
        File.WriteAllText(Path.Combine(server.Queue, "label_api.zpl"), "^XA api")
        Assert.Equal("ZPL document printed", waitRow(form, "label_api.zpl").SubItems(2).Text)
        Assert.Equal("^XA api", File.ReadAllText(ZebraPrinter))
        quit(form)
    End Sub

    <Fact>
    Sub CheckApiSavesTheQueuedFileThenGivesEmpty()
        resetPref()
        server.configure()
        File.WriteAllBytes(Path.Combine(server.Queue, "doc.pdf"), {1, 2, 0, 255})
        ' The first call collects the queued file and returns something non-empty, and the file's
        ' bytes, including 0 and 255, are saved unchanged in the download folder.
        Assert.NotEqual("", New clsApi().checkApi())
        Assert.Equal({1, 2, 0, 255}, File.ReadAllBytes(Path.Combine(DownloadDir, "doc.pdf")))
        ' With the queue empty the server answers an empty name and content, and checkApi returns
        ' "".
        Assert.Equal("", New clsApi().checkApi())

        server.restart()
        ' The restarted server rejects the earlier token with a 401, which surfaces as a
        ' WebException; the next call is then expected to succeed with an empty queue.
        Assert.Throws(Of WebException)(Function() New clsApi().checkApi())
        Assert.Equal("", New clsApi().checkApi())
    End Sub

    <Fact>
    Sub MissingSettingCallsNothingAndAServerDownIsOnlyLogged()
        resetPref()
        Dim pref = server.configure()
        pref.saveParam("api_password", "")
        File.WriteAllText(Path.Combine(server.Queue, "kept.pdf"), "x")
        ' With the password empty, checkApi returns "" and the queued file is still there, so no
        ' request reached the server.
        Assert.Equal("", New clsApi().checkApi())
        Assert.True(File.Exists(Path.Combine(server.Queue, "kept.pdf")))
        File.Delete(Path.Combine(server.Queue, "kept.pdf"))

        Dim form = openMain()
        ' A freshly freed port has nothing listening on it, so the main window's API timer fails
        ' and writes "API error" to log.txt.
        server.configure().saveParam("api_url", "http://127.0.0.1:" & ApiServer.freePort())
        Dim log As String = Path.Combine(Application.StartupPath, "log.txt")
        ' Only the text appended after this length is searched, so a log left by earlier tests
        ' cannot satisfy the check.
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0)
        Assert.True(pumpUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Substring(before).Contains("API error")))
        quit(form)
    End Sub

End Class
