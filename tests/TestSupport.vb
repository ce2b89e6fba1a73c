' The tests open the program's windows in one process, one test at a time, under Xvfb.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module TestSupport
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "autoprint-tests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly DownloadDir As String = Path.Combine(Root, "download")
    Public ReadOnly ZebraPrinter As String = Path.Combine(Root, "zebra", "ZD420")
    Public ReadOnly FoxitPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FoxitReader.exe")
    Public ReadOnly FoxitSpool As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Office")

    ''' <summary>
    ''' The settings each test starts from, saved through clsPref. Its first getInstance call fixes
    ''' the folder of pref.xml, so the program reads the tests' own file.
    ''' </summary>
    Function resetPref() As clsPref
        If Not File.Exists(Path.Combine(Root, "pref.xml")) Then
            Directory.CreateDirectory(DownloadDir)
            Directory.CreateDirectory(Path.GetDirectoryName(ZebraPrinter))
            File.WriteAllText(Path.Combine(Root, "pref.xml"), "<prefs></prefs>")
            Environment.SetEnvironmentVariable("ZEBRA_USB_DIR", Path.GetDirectoryName(ZebraPrinter))
        End If
        Dim pref As clsPref = clsPref.getInstance(Root)
        pref.saveParam("download_directory", DownloadDir)
        pref.saveParam("foxit_path", FoxitPath)
        For Each name As String In {"api_url", "api_login", "api_password"}
            pref.saveParam(name, "")
        Next
        pref.resetPatterns()
        pref.addPattern("invoice", "Office", "PDF")
        pref.addPattern("label", "[ZPL] ZD420", "ZPL")

        For Each old As String In Directory.GetFiles(DownloadDir)
            File.Delete(old)
        Next
        File.WriteAllText(ZebraPrinter, "")
        Return pref
    End Function

    Function openMain() As frm_main
        resetPref()
        Dim form As New frm_main
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Ends the window as Quit does. Its watcher and API timer are stopped first, since later
    ''' tests open other windows in the same process.
    ''' </summary>
    Sub quit(form As frm_main)
        form.FileSystemWatcher1.EnableRaisingEvents = False
        form.Timer_api.Enabled = False
        form.QuitToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs the message loop, as the program's own loop would, until the condition holds or 10 s
    ''' have passed.
    ''' </summary>
    Function pumpUntil(condition As Func(Of Boolean)) As Boolean
        Dim limit As Date = Now.AddSeconds(10)
        While Not condition() AndAlso Now < limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function

    Function waitRow(form As frm_main, fileName As String) As ListViewItem
        Dim row As ListViewItem = Nothing
        pumpUntil(Function()
                      row = form.ListView1.Items.Cast(Of ListViewItem).FirstOrDefault(Function(item) item.SubItems(1).Text = fileName)
                      Return row IsNot Nothing
                  End Function)
        Return row
    End Function

    Function drop(form As frm_main, fileName As String, content As String) As ListViewItem
        File.WriteAllText(Path.Combine(DownloadDir, fileName), content)
        Return waitRow(form, fileName)
    End Function
End Module
