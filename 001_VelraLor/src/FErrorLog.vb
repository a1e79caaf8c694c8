''' <summary>
''' Shows the log of the last check or import, one entry a line.
''' </summary>
Public Class FErrorLog

    Public Sub ClearLog()
        TxtLog.Clear()
    End Sub

    Public Sub WriteErrorLog(ByVal Text As String)
        TxtLog.AppendText(Text & Environment.NewLine)
    End Sub

End Class
