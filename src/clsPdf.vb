''' <summary>
''' Prints a PDF by starting Foxit reader with its /t switch, the file and the printer name. It
''' first checks that both the reader and the file exist, and it reports every outcome, including
''' errors, as a status string instead of throwing.
''' </summary>
Public Class clsPdf

    Function sendToPrinter(printer As String, filePath As String, foxitPath As String)


        Dim cmd As String = """$foxitPath"" /t ""$fileName"" ""$printer"""
        cmd = cmd.Replace("$foxitPath", foxitPath)
        cmd = cmd.Replace("$fileName", filePath)
        cmd = cmd.Replace("$printer", printer)

        If System.IO.File.Exists(foxitPath) = False Then
            sendToPrinter = "Foxit reader path is incorrect: " & foxitPath
            Exit Function
        End If
        If System.IO.File.Exists(filePath) = False Then
            sendToPrinter = "File to print does not exist: " & filePath
            Exit Function
        End If

        Try

            ' Shell runs the quoted command line built above and returns the started process's ID.
            ' Any value of 32 or less is reported as a shell error.
            Dim oRes As Integer = Shell(cmd, AppWinStyle.MinimizedFocus)

            If oRes <= 32 Then
                sendToPrinter = "Shell error"
                Exit Function
            End If
        Catch ex As Exception

            sendToPrinter = ex.Message
            Exit Function

        End Try


        sendToPrinter = "Sent to " & printer


    End Function


End Class
