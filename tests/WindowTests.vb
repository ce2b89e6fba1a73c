''' <summary>
''' These tests use the main window's menus and its configuration button. Re-executing a selected
''' row prints its file again, so the label content appears twice in the printer file, and once that
''' file is deleted the row shows the connection error instead. Button1 shows the configuration
''' dialog modally, so a timer that fires inside the dialog's loop reads what the dialog loaded,
''' where row 1 is the "label" pattern from resetPref. The timer then edits the dialog and saves;
''' pref.xml and a newly dropped receipt file both confirm the change. Closing the window only hides
''' it, and Quit disposes it.
''' </summary>
Public Class WindowTests

    <Fact>
    Sub ReexecuteActionPrintsTheRowsFileAgain()
        Dim form = openMain()
        Dim row = drop(form, "label_again.zpl", "^XA again")
        row.Selected = True
        form.ReexecuteActionToolStripMenuItem.PerformClick()
        Assert.Equal("^XA again^XA again", File.ReadAllText(ZebraPrinter))
        Assert.Equal(Color.Green, row.ForeColor)

        File.Delete(ZebraPrinter)
        form.ReexecuteActionToolStripMenuItem.PerformClick()
        Assert.Equal("Unable to print, are you sure ZD420 is connected to the computer ?", row.SubItems(2).Text)
        quit(form)
    End Sub

    <Fact>
    Sub SavedConfigurationIsWrittenAndUsedByTheMainWindow()
        Dim form = openMain()
        Dim shown As String = Nothing
        Dim dialogTimer As New Timer With {.Interval = 100}
        AddHandler dialogTimer.Tick, Sub()
                                         Dim dialog = Application.OpenForms.OfType(Of frm_configuration).FirstOrDefault()
                                         If dialog Is Nothing Then Return
                                         dialogTimer.Stop()
                                         shown = dialog.txt_foxit_path.Text & " " & dialog.grid_patterns.Rows(1).Cells(1).Value
                                         dialog.txt_api_login.Text = "someone"
                                         dialog.grid_patterns.Rows.Add("receipt", "[ZPL] ZD420")
                                         dialog.btn_save.PerformClick()
                                     End Sub
        dialogTimer.Start()
        form.Button1.PerformClick()

        Assert.Equal(FoxitPath & " [ZPL] ZD420", shown)
        Dim saved As New XmlDocument
        saved.Load(Path.Combine(Root, "pref.xml"))
        Assert.Equal("someone", saved.SelectSingleNode("//pref[@name='api_login']/@value").Value)
        Assert.Equal("ZPL", saved.SelectSingleNode("//pref[@pattern='receipt']/@printerType").Value)
        Assert.Equal("ZPL document printed", drop(form, "receipt_7.zpl", "^XA receipt").SubItems(2).Text)
        quit(form)
    End Sub

    <Fact>
    Sub CloseHidesToTheTrayAndQuitEnds()
        Dim form = openMain()
        form.Close()
        Assert.False(form.Visible)
        Assert.False(form.IsDisposed)
        form.OpenConnectAutoPrintToolStripMenuItem.PerformClick()
        Assert.True(form.Visible)
        quit(form)
        Assert.True(form.IsDisposed)
    End Sub

End Class
