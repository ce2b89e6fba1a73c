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
        Catch ex As Exception
            Me.result = "Error : " & ex.Message
            Me.success = False
        End Try

    End Sub

#End Region

End Class
