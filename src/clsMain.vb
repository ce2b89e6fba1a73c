''' <summary>
''' Appends each message as a new line to log.txt in the application's startup folder, opening and
''' closing the file on every call.
''' </summary>
Public Class clsMain

    Public objPref As clsPref

    Public Sub log(msg As String)


        Dim strPath As String

        strPath = IO.Path.Combine(Application.StartupPath, "log.txt")

        Dim writer As System.IO.StreamWriter
        writer = IO.File.AppendText(strPath)


        writer.WriteLine(msg)
        writer.Close()
    End Sub

End Class
