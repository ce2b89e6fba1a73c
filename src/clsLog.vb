''' <summary>
''' Hands each log line to any handler subscribed to the shared event.
''' </summary>
Public Class clsLog
    Public Shared Event evt_new_log(ByVal text As String)

    Public Shared Sub addLog(text As String)
        RaiseEvent evt_new_log(text)
    End Sub
End Class
