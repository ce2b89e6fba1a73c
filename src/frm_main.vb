' Runs a tray window that watches a download directory and prints files whose names match a
' configured pattern. Created and renamed files go through processFile, which tries the patterns
' loaded by loadPref in order. The first match goes to executePattern, which sends the file to a
' PDF or ZPL printer. Each matched or ignored file is inserted at the top of the list view. A
' matched row's Tag keeps a clsAction, so the context menu can send that file again.
Imports System.IO
Imports System.Xml

Public Class frm_main
    Dim obj As New clsMain
    Dim forceClose As Boolean = False
    ''' <summary>
    ''' XmlNode pattern elements, each read for its 'pattern' and 'printer' attributes, walked in
    ''' order by processFile.
    ''' </summary>
    Dim patterns As Collection

    Private Sub OpenConnectAutoPrintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenConnectAutoPrintToolStripMenuItem.Click
        Me.Visible = True
    End Sub

    Private Sub QuitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles QuitToolStripMenuItem.Click
        forceClose = True
        Me.Close()
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = True
    End Sub

    Private Sub ReexecuteActionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReexecuteActionToolStripMenuItem.Click
        ' Only the first selected row is replayed; its Tag holds the clsAction built when the file
        ' was first processed.
        If (ListView1.SelectedItems.Count > 0) Then
            Dim item As ListViewItem = ListView1.SelectedItems(0)
            Dim action As clsAction = item.Tag
            action.execute(obj.objPref)
            ' SubItems(2) is the third column, the result text that processFile added.
            item.SubItems(2).Text = action.result

            If action.success Then
                item.ForeColor = Color.Green
            Else
                item.ForeColor = Color.Red
            End If
        End If
    End Sub

    Sub New()
        ' cet appel est requis par le concepteur.
        InitializeComponent()

        ' obj.objPref is the preference object handed to reexecuted actions.
        obj.objPref = clsPref.getInstance(Application.StartupPath)
        loadPref()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    ''' <summary>
    ''' Reads the download directory and the patterns from pref.xml, at start and again after the
    ''' configuration is saved.
    ''' </summary>
    Sub loadPref()
        Dim directory As String = clsPref.getInstance(Application.StartupPath).getParam("download_directory")
        Try
            ' A directory that does not exist makes the setter throw, so the watcher does not
            ' switch to it.
            FileSystemWatcher1.Path = directory
        Catch ex As Exception
            MessageBox.Show("Download directory is incorrect, please click on button configuration")
        End Try
        ' Patterns are read here and reused for every file until the configuration is saved again.
        patterns = clsPref.getInstance(Application.StartupPath).getPatterns()
    End Sub

    Private Sub FileSystemWatcher1_Created(sender As Object, e As FileSystemEventArgs) Handles FileSystemWatcher1.Created
        obj.log("File created : " & e.FullPath)

        ' Temporary names are skipped here; a later rename to the final name goes through the
        ' Renamed handler instead.
        If (Not e.FullPath.EndsWith(".tmp")) Then
            If (Not e.FullPath.EndsWith("crdownload")) Then
                ' Waits until the writer has released the file, so printing starts only on a
                ' finished file.
                Tool.WaitReady(e.FullPath)
                obj.log("WaitReady for : " & e.FullPath)
                processFile(e.FullPath)
                obj.log("File processed : " & e.FullPath)
            End If
        End If
    End Sub

    Private Sub FileSystemWatcher1_Renamed(sender As Object, e As RenamedEventArgs) Handles FileSystemWatcher1.Renamed
        obj.log("File created : " & e.FullPath)
        ' Unlike Created, there is no WaitReady here; processFile itself drops names that are
        ' still temporary.
        processFile(e.FullPath)
    End Sub

    Sub processFile(ByVal filePath As String)
        ' Repeats the Created handler's filter because the Renamed handler calls in without it.
        If (filePath.EndsWith(".tmp") = False) Then
            If (filePath.EndsWith("crdownload") = False) Then

                ' The first matching pattern wins: earlier patterns in the collection take
                ' precedence, and Exit Sub stops after one print.
                For Each pattern As XmlNode In patterns
                    If (patternMatches(pattern, filePath)) Then
                        Dim result As String = executePattern(pattern, filePath)

                        Dim item As New ListViewItem
                        item.Text = Now.ToString
                        item.SubItems.Add(Path.GetFileName(filePath))
                        item.SubItems.Add(result)
                        ' The action keeps the pattern, file and printer so the file can be sent
                        ' again later.
                        item.Tag = New clsAction(pattern.Attributes("pattern").Value, filePath, pattern.Attributes("printer").Value)
                        ListView1.Items.Insert(0, item)
                        Exit Sub
                    End If
                Next

                ' Reached only when no pattern matched, including when the collection is empty.
                Dim ignored_item As New ListViewItem
                ignored_item.Text = Now.ToString
                ignored_item.SubItems.Add(Path.GetFileName(filePath))
                ignored_item.SubItems.Add("File ignored")
                ListView1.Items.Insert(0, ignored_item)
            End If
        End If
    End Sub

    Function patternMatches(pattern As XmlElement, filePath As String) As Boolean
        Dim fileName As String = Path.GetFileName(filePath)
        Dim patternText As String = pattern.Attributes("pattern").Value
        ' Case-insensitive substring test on the file name only, not its folder: pattern 'invoice'
        ' matches 'C:\dl\INVOICE_12.pdf'. An empty pattern never matches. And evaluates both
        ' sides, which is harmless because searching for empty text is valid.
        If (patternText <> "" And fileName.IndexOf(patternText, 0, StringComparison.CurrentCultureIgnoreCase) > -1) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Both parameters are Object, so the attribute access below is late bound; processFile passes
    ''' an XmlNode.
    ''' </summary>
    Function executePattern(pattern As Object, filePath As Object) As String
        Dim printerType As String = "PDF"
        ' A printer value starting with '[ZPL]' selects the label printer.
        If (pattern.Attributes("printer").Value.ToString.StartsWith("[ZPL]")) Then printerType = "ZPL"


        If (printerType = "PDF") Then
            Dim objPdf As New clsPdf
            ' The PDF route also passes the foxit_path preference, read again on each print.
            Return objPdf.sendToPrinter(pattern.Attributes("printer").Value, filePath, clsPref.getInstance(Application.StartupPath).getParam("foxit_path"))

        ElseIf (printerType = "ZPL") Then

            Dim objZpl As New ClsZpl
            ' Substring(6) drops the five-character '[ZPL]' prefix plus one more character, so
            ' '[ZPL] Labels' yields 'Labels'.
            Return objZpl.print(pattern.Attributes("printer").Value.Substring(6), filePath)

        End If
    End Function

    Private Sub FileSystemWatcher1_Changed(sender As Object, e As FileSystemEventArgs) Handles FileSystemWatcher1.Changed

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim configuration As New frm_configuration
        ' The directory and patterns are reloaded only when the dialog returns OK; Cancel keeps
        ' the current ones.
        If configuration.ShowDialog() = DialogResult.OK Then loadPref()
    End Sub

    ''' <summary>
    ''' The file that the API hands over lands in the download directory, where the watcher prints
    ''' it; errors are only logged so the timer goes on.
    ''' </summary>
    Private Sub Timer_api_Tick(sender As Object, e As EventArgs) Handles Timer_api.Tick
        Try
            ' A new clsApi is created on each tick; an empty string means nothing was downloaded.
            Dim filePath As String = New clsApi().checkApi()
            If filePath <> "" Then obj.log("File downloaded from API : " & filePath)
        Catch ex As Exception
            obj.log("API error : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The close box only hides the window to the tray; Quit sets forceClose to end the program.
    ''' </summary>
    Private Sub frm_main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not forceClose Then
            ' Cancelling the close keeps the form alive, so its watcher and timer handlers keep
            ' running while it is hidden.
            e.Cancel = True
            Me.Visible = False
        Else
            ' Mono does not add the tray icon to components, so the form's Dispose misses it.
            NotifyIcon1.Dispose()
        End If
    End Sub

    Private Sub frm_main_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub
End Class
