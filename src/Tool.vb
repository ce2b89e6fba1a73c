' Blocks the caller until a file no longer exists or can be opened for reading and writing.
Imports System.IO
Imports System.Threading

Public Class Tool

    Public Shared Function WaitReady(ByVal fileName As String) As Boolean
        While True
            Try
                If Not File.Exists(fileName) Then
                    Return True
                End If

                Dim fs As Stream = File.Open(fileName, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
                If fs IsNot Nothing Then
                    fs.Close()
                    Return True
                End If
            Catch exIO As IOException
            End Try

            ' An IOException lands here and the loop retries after 500 ms; only True is ever
            ' returned.
            Thread.Sleep(500)
        End While
    End Function


End Class
