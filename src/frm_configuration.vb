Imports System.Drawing.Printing
Imports System.Xml

''' <summary>
''' Load and save both go through this one settings object, so what the dialog shows is what it
''' later overwrites.
''' </summary>
Public Class frm_configuration
    Dim pref As clsPref = clsPref.getInstance(Application.StartupPath)

    ''' <summary>
    ''' The setting text boxes; each one's Tag is the name of the setting it shows.
    ''' </summary>
    Function paramBoxes() As TextBox()
        ' Load and save both walk this same array, so a new setting only needs its box added here
        ' with its Tag set to the setting's name.
        Return {txt_download_directory, txt_foxit_path, txt_api_url, txt_api_login, txt_api_password}
    End Function

    Private Sub frm_configuration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each box As TextBox In paramBoxes()
            ' A setting that was never saved reads back as an empty string, so its box is cleared
            ' rather than left with designer text.
            box.Text = pref.getParam(box.Tag)
        Next
        ' Each pattern node must carry both a "pattern" and a "printer" attribute; a missing
        ' attribute gives Nothing, and reading its Value throws.
        For Each pattern As XmlNode In pref.getPatterns()
            grid_patterns.Rows.Add(pattern.Attributes("pattern").Value, pattern.Attributes("printer").Value)
        Next

        ' Installed printers print PDF files; connected Zebra printers are offered as '[ZPL] MODEL'.
        For Each printer As String In PrinterSettings.InstalledPrinters
            cmb_printers.Items.Add(printer)
        Next
        ' Only the models of the discovered Zebra printers are listed, with the "[ZPL] " prefix
        ' that saving later uses to choose the printer type.
        For Each model As String In New ClsZpl().getPrinters().Values
            cmb_printers.Items.Add("[ZPL] " & model)
        Next
    End Sub

    Private Sub cmb_printers_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmb_printers.SelectionChangeCommitted
        If grid_patterns.CurrentRow IsNot Nothing Then
            ' The combo text is stored with any "[ZPL] " prefix intact, so the save step can still
            ' tell a Zebra printer from an installed one.
            grid_patterns.CurrentRow.Cells(col_printer.Index).Value = cmb_printers.Text
        End If
    End Sub

    Private Sub btn_remove_Click(sender As Object, e As EventArgs) Handles btn_remove.Click
        ' The blank entry row at the bottom of the grid is skipped, since a DataGridView cannot
        ' remove its new row.
        If grid_patterns.CurrentRow IsNot Nothing AndAlso Not grid_patterns.CurrentRow.IsNewRow Then
            grid_patterns.Rows.Remove(grid_patterns.CurrentRow)
        End If
    End Sub

    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        For Each box As TextBox In paramBoxes()
            pref.saveParam(box.Tag, box.Text)
        Next

        ' Saving replaces the whole pattern list, so rows removed from the grid vanish from the
        ' file and the grid's row order becomes the saved order.
        pref.resetPatterns()
        For Each row As DataGridViewRow In grid_patterns.Rows
            If Not row.IsNewRow Then
                ' Appending "" turns an empty cell (Nothing) into "", so StartsWith cannot fail; a
                ' row with no printer chosen is saved with printer "" and type "PDF".
                Dim printer As String = row.Cells(col_printer.Index).Value & ""
                ' The type comes only from the prefix: "[ZPL] ZD420" gives "ZPL", and "Office"
                ' gives "PDF".
                pref.addPattern(row.Cells(col_pattern.Index).Value & "", printer, If(printer.StartsWith("[ZPL]"), "ZPL", "PDF"))
            End If
        Next
        ' Setting DialogResult closes the dialog when it was shown modally and tells the caller
        ' that the settings were saved.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
