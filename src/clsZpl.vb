' Uses Zebra SDK discovery to find Zebra printers attached by USB. It can send a ZPL file's text
' to the printer whose MODEL matches the name it is given, or list every discovered printer's
' address with its model.
Imports Zebra.Sdk.Comm
Imports Zebra.Sdk.Printer.Discovery

Public Class ClsZpl

    Function print(printer As String, zplFilePath As String) As String

        Dim lsPrinters As List(Of DiscoveredUsbPrinter) = UsbDiscoverer.GetZebraUsbPrinters
        Dim connectionString As String = ""
        ' If several connected printers report the same model, the last one found is used, because
        ' each match overwrites the address.
        For Each prn As DiscoveredUsbPrinter In lsPrinters
            If prn.DiscoveryDataMap("MODEL") = printer Then
                connectionString = prn.Address
            End If
        Next
        If connectionString = "" Then
            Return "Unable to print, are you sure " & printer & " is connected to the computer ?"
        End If

        ' The file is read only after a matching printer is found, so a missing printer is
        ' reported before any file error.
        Dim zplData As String = System.IO.File.ReadAllText(zplFilePath)

        ' Instantiate connection for ZPL USB port.
        Dim usbConnection As UsbConnection = New UsbConnection(connectionString)

        ' Open the connection - physical connection is established here.
        usbConnection.Open()

        Try
            usbConnection.Write(System.Text.Encoding.UTF8.GetBytes(zplData))
        Finally
            ' Close the connection to release resources.
            usbConnection.Close()
        End Try
        Return "ZPL document printed"
    End Function

    Function getPrinters() As Dictionary(Of String, String)

        Dim retVal As New Dictionary(Of String, String)

        Dim lsPrinters As List(Of DiscoveredUsbPrinter) = UsbDiscoverer.GetZebraUsbPrinters

        For Each prn As DiscoveredUsbPrinter In lsPrinters
            ' Entries are keyed by USB address, so two printers of the same model each get their
            ' own entry.
            retVal.Add(prn.Address, prn.DiscoveryDataMap("MODEL"))
        Next

        Return retVal

    End Function
End Class
