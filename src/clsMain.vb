Public Class clsMain

    Public objPref As clsPref

    Public Sub log(msg As String)


        Dim strPath As String

        ' The log sits beside the executable; AppendText creates it when missing.
        strPath = IO.Path.Combine(Application.StartupPath, "log.txt")

        Dim File As System.IO.StreamWriter
        File = IO.File.AppendText(strPath)


        File.WriteLine(msg)
        File.Close()
    End Sub

End Class
