''' <summary>
''' These tests drive the main window as a user would: a file is written to the download folder, and
''' the test waits for its row, whose third column holds the result. A PDF is passed to the Foxit
''' program, which copies it into the Office folder, and a ZPL file is appended to the ZD420 printer
''' file. A pattern added to the settings is used only after loadPref. Temporary download names get
''' no row, while an unmatched name still gets "File ignored".
''' </summary>
Public Class WatchTests

    <Fact>
    Sub StartWatchesTheConfiguredDownloadDirectory()
        Dim form = openMain()
        Assert.Equal(DownloadDir, form.FileSystemWatcher1.Path)
        quit(form)
    End Sub

    <Fact>
    Sub PdfFileIsSentThroughTheFoxitReader()
        Dim form = openMain()
        Dim row = drop(form, "Invoice_1.pdf", "%PDF-1.4")
        Assert.Equal("Sent to Office", row.SubItems(2).Text)
        Assert.True(pumpUntil(Function() File.Exists(Path.Combine(FoxitSpool, "Invoice_1.pdf"))))

        clsPref.getInstance(Root).addPattern("memo", "HP", "PDF")
        form.loadPref()
        Assert.Equal("Sent to HP", drop(form, "memo_1.pdf", "%PDF-1.4").SubItems(2).Text)
        quit(form)
    End Sub

    <Fact>
    Sub ZplFileGoesToTheConnectedZebraPrinter()
        Dim form = openMain()
        Dim row = drop(form, "label_1.zpl", "^XA^FDhello^XZ")
        Assert.Equal("ZPL document printed", row.SubItems(2).Text)
        Assert.Equal("^XA^FDhello^XZ", File.ReadAllText(ZebraPrinter))
        quit(form)
    End Sub

    <Fact>
    Sub UnmatchedFileIsIgnoredAndTemporaryNamesGetNoRow()
        Dim form = openMain()
        Assert.Equal("File ignored", drop(form, "other.txt", "x").SubItems(2).Text)
        form.processFile(Path.Combine(DownloadDir, "invoice.pdf.tmp"))
        form.processFile(Path.Combine(DownloadDir, "invoice.pdf.crdownload"))
        Assert.Equal(1, form.ListView1.Items.Count)
        quit(form)
    End Sub

End Class
