''' <summary>
''' One action: the pattern, the matched file, the command to run, and the outcome.
''' </summary>
Public Class clsAction

    Public pattern As String
    Public filePath As String
    Public cmd As String
    Public success As Boolean
    Public result As String

    Public Sub New(pattern, filePath, action)
        Me.pattern = pattern
        Me.filePath = filePath
        Me.cmd = action
    End Sub

#Region "Execution"


    Public Sub execute(ByRef pref As clsPref)

        ' Cleared first so success from an earlier run never carries over.
        Me.success = False
        Try
            ' The same rule as frm_main.executePattern: '[ZPL] MODEL' is a label printer, anything
            ' else a printer name for the Foxit reader.
            If cmd.StartsWith("[ZPL]") Then
                Me.result = New ClsZpl().print(cmd.Substring(6), filePath)
            Else
                Me.result = New clsPdf().sendToPrinter(cmd, filePath, pref.getParam("foxit_path"))
            End If
            Me.success = True
        Catch ex As Exception
            Me.result = "Error : " & ex.Message
            Me.success = False
        End Try

    End Sub

#End Region

End Class
