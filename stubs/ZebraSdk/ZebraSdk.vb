' Stand-in for the Zebra printer SDK (not served by NuGet; the printer is a device), holding only
' what ClsZpl calls. The connected USB printers are the files in the folder named by the
' environment variable ZEBRA_USB_DIR: a file's name is the printer's model, its path the address,
' and what is written to the printer is appended to the file.
Imports System.IO

Namespace Zebra.Sdk.Printer.Discovery

    Public Class DiscoveredUsbPrinter
        Public ReadOnly Address As String
        Public ReadOnly DiscoveryDataMap As New Dictionary(Of String, String)

        Public Sub New(address As String)
            Me.Address = address
            DiscoveryDataMap("MODEL") = Path.GetFileName(address)
        End Sub
    End Class

    Public Class UsbDiscoverer
        Public Shared Function GetZebraUsbPrinters() As List(Of DiscoveredUsbPrinter)
            Dim printers As New List(Of DiscoveredUsbPrinter)
            Dim folder As String = Environment.GetEnvironmentVariable("ZEBRA_USB_DIR")
            If Not String.IsNullOrEmpty(folder) AndAlso Directory.Exists(folder) Then
                For Each file As String In Directory.GetFiles(folder)
                    printers.Add(New DiscoveredUsbPrinter(file))
                Next
            End If
            Return printers
        End Function
    End Class

End Namespace

Namespace Zebra.Sdk.Comm

    Public Class UsbConnection
        Private ReadOnly address As String
        Private stream As FileStream

        Public Sub New(address As String)
            Me.address = address
        End Sub

        Public Sub Open()
            If Not File.Exists(address) Then Throw New IOException("Printer not connected: " & address)
            stream = New FileStream(address, FileMode.Append, FileAccess.Write)
        End Sub

        Public Sub Write(data As Byte())
            stream.Write(data, 0, data.Length)
        End Sub

        Public Sub Close()
            stream.Close()
        End Sub
    End Class

End Namespace
