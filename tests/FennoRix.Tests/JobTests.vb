Imports System.Threading
Imports FennoRix.My
Imports Microsoft.Win32

Public Class JobTests
    <Fact>
    Public Sub StartShowsTheReadyWindowToAnAdministrator()
        Dim Main = Fresh()
        Main.Show()
        Assert.Equal("This version of Windows is supported and this application is running with Administrative Rights. Please click Install to continue.", Main.MainInfoTB.Text)
        Assert.Equal("Ready...", Main.StatusLabel.Text)
        Assert.True(Main.InstallButton.Visible)
        Assert.Equal("Install", Main.InstallButton.Text)
    End Sub
End Class
