''' <summary>
''' Lists every failure recorded so far. Each failing step appends to MainForm._ExceptionMessage
''' and then calls UpdateErrors, so the window shows the whole accumulated text as it grows.
''' </summary>
Public Class ErrorMessage
    Public Sub UpdateErrors()
        ErrorTB.Text = MainForm._ExceptionMessage
        Me.Show()
        ' The install runs on the UI thread, so the window is painted here rather than later.
        Me.Refresh()
    End Sub
End Class
