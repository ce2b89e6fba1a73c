' Stand-in for the Foxit reader's command line, the outside program that clsPdf starts.
' "FoxitReader.exe /t FILE PRINTER" prints FILE by copying it into the folder named PRINTER beside
' this program, which stands for that printer's spool.
Imports System.IO

Module FoxitReader

    Function Main(args As String()) As Integer
        If args.Length <> 3 OrElse args(0) <> "/t" Then
            Console.Error.WriteLine("usage: FoxitReader.exe /t FILE PRINTER")
            Return 1
        End If
        Dim spool As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, args(2))
        Directory.CreateDirectory(spool)
        File.Copy(args(1), Path.Combine(spool, Path.GetFileName(args(1))), True)
        Return 0
    End Function

End Module
