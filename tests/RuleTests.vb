''' <summary>
''' These tests check the program's rules directly, without waiting on the file watcher. A pattern
''' is matched against the file name only, with case ignored, so "INVOICE" matches
''' "/x/my_invoice_2.pdf" while "invoice" does not match "/invoice/label.pdf", and an empty pattern
''' matches nothing. Print failures come back as text rather than as exceptions. clsPref keeps a
''' single entry for each setting name and writes the pattern type into pref.xml. A clsAction
''' records its result and success, and an exception is turned into "Error : ..." text. Each test
''' starts from resetPref's defaults; the first test opens the main window because patternMatches
''' belongs to it.
''' </summary>
Public Class RuleTests

    <Fact>
    Sub PatternMatchesTheFileNameCaseInsensitivelyAndNeverWhenEmpty()
        Dim form = openMain()
        Dim doc As New XmlDocument
        Dim pattern = Function(text As String)
                          Dim element As XmlElement = doc.CreateElement("pref")
                          element.SetAttribute("pattern", text)
                          Return element
                      End Function
        Assert.True(form.patternMatches(pattern("INVOICE"), "/x/my_invoice_2.pdf"))
        Assert.False(form.patternMatches(pattern("invoice"), "/invoice/label.pdf"))
        Assert.False(form.patternMatches(pattern(""), "/x/a.pdf"))
        quit(form)
    End Sub

    <Fact>
    Sub PrintErrorsAreReturnedAsText()
        resetPref()
        Dim label As String = Path.Combine(DownloadDir, "l.zpl")
        File.WriteAllText(label, "^XA")
        Assert.Equal("Unable to print, are you sure ZT410 is connected to the computer ?", New ClsZpl().print("ZT410", label))
        Assert.Equal("Foxit reader path is incorrect: /nowhere/Foxit.exe", New clsPdf().sendToPrinter("Office", label, "/nowhere/Foxit.exe"))
        Assert.Equal("File to print does not exist: /nowhere/a.pdf", New clsPdf().sendToPrinter("Office", "/nowhere/a.pdf", FoxitPath))
    End Sub

    <Fact>
    Sub PrefSavesParamsAndPatternsToTheFile()
        Dim pref = resetPref()
        Assert.Equal("", pref.getParam("missing"))
        pref.saveParam("api_login", "someone")
        pref.saveParam("extra", "1")
        pref.resetPatterns()
        pref.addPattern("receipt", "[ZPL] ZD420", "ZPL")

        Dim saved As New XmlDocument
        saved.Load(Path.Combine(Root, "pref.xml"))
        Assert.Equal(1, saved.SelectNodes("//pref[@name='api_login']").Count)
        Assert.Equal("someone", saved.SelectSingleNode("//pref[@name='api_login']/@value").Value)
        Assert.Equal("param", saved.SelectSingleNode("//pref[@name='extra']/@type").Value)
        Assert.Equal(1, saved.SelectNodes("//pref[@type='pattern']").Count)
        Assert.Equal("ZPL", saved.SelectSingleNode("//pref[@pattern='receipt']/@printerType").Value)
        Assert.Equal({"receipt"}, pref.getPatterns().Cast(Of XmlNode).Select(Function(p) p.Attributes("pattern").Value))
    End Sub

    <Fact>
    Sub ActionPrintsByItsPrinterAndAThrowIsAnError()
        Dim pref = resetPref()
        Dim pdf As String = Path.Combine(DownloadDir, "again.pdf")
        File.WriteAllText(pdf, "%PDF")
        Dim action As New clsAction("again", pdf, "Office")
        action.execute(pref)
        Assert.Equal("Sent to Office", action.result)
        Assert.True(action.success)
        Assert.True(pumpUntil(Function() File.Exists(Path.Combine(FoxitSpool, "again.pdf"))))

        action = New clsAction("label", Path.Combine(DownloadDir, "gone.zpl"), "[ZPL] ZD420")
        action.execute(pref)
        Assert.False(action.success)
        Assert.StartsWith("Error : ", action.result)
    End Sub

End Class
