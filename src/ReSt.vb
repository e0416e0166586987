''' <summary>
''' Shown by MainForm.Restart once Install has finished. Yes restarts Windows at once; No only
''' closes the prompt.
''' </summary>
Public Class ReSt
    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        Process.Start("shutdown", "/r /t 0")
    End Sub

    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        Me.Close()
    End Sub
End Class
