Imports FennoRix.My
Imports Microsoft.Win32

Public Class JobTests
    ''' <summary>
    ''' Ends in a backslash so subkey names can be appended directly; Registry.GetValue needs the
    ''' full name with its hive root, as used in the checks below.
    ''' </summary>
    Private Const InternetSettings As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\"
    Private Const RangerFolder As String = "C:\Program Files (x86)\Silver Bullet Technology"

    <Fact>
    Public Sub StartShowsTheReadyWindowToAnAdministrator()
        ' Fresh gives the test a new working folder, new default forms and cleared per-run fields,
        ' so nothing carries over from an earlier test.
        Dim Main = Fresh()
        Main.Show()
        ' The ready text appears only when the Windows version is accepted and the principal that
        ' Fresh sets has administrative rights.
        Assert.Equal("This version of Windows is supported and this application is running with Administrative Rights. Please click Install to continue.", Main.MainInfoTB.Text)
        Assert.Equal("Ready...", Main.StatusLabel.Text)
        Assert.True(Main.InstallButton.Visible)
        Assert.Equal("Install", Main.InstallButton.Text)
    End Sub

    <Fact>
    Public Sub InstallRunsEveryStepAndEndsInTheRestartPrompt()
        Dim Main = Fresh()
        ' Removes the keys and values the install writes, so the registry checks below can only
        ' pass if this run wrote them; the False arguments stop an exception when a key or value
        ' is already absent.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Microsoft\Windows\CurrentVersion\Internet Settings", False)
        Using Ole = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Ole")
            Ole.DeleteValue("LegacyAuthenticationLevel", False)
        End Using
        Registry.LocalMachine.DeleteSubKeyTree("SYSTEM\CurrentControlSet\Services\USB", False)
        Main.Show()
        Main.InstallButton.PerformClick()

        Dim Entries = LogEntries("InstallLog")
        ' Skipping to "UnPack Complete" drops the log header. The filter accepts any number of
        ' cleanup retry lines, so only the order of the step results is checked.
        Assert.Equal({"UnPack Complete",
                      "Ranger Driver Installation did NOT Complete - Exception",
                      "Alternatiff was NOT Installed - Exception",
                      "Alternatiff Installation did NOT Complete - File Did Not Exist",
                      "ZipTrace was NOT Installed - Exception",
                      "WebCapture Link did NOT Create - Exception",
                      "Quarevo Support Link did NOT Create - Exception",
                      "Trusted Sites Complete",
                      "ActiveX Settings Complete",
                      "System Config Changes Complete",
                      "CleanUp Failed",
                      "Installation Complete - See Error Log for Exceptions"},
                     Entries.Skip(Array.IndexOf(Entries, "UnPack Complete")).Where(Function(E) E <> "Failed to CleanUp - Trying Again"))
        For Each Unpacked In {"Ranger.exe", "Quarevo_WebCaptureLink_SCO1.exe", "setup.dat", "Quarevo_SupportPortal.exe", "SetupZiptrc.exe", "ImageCopy.exe"}
            Assert.True(File.Exists("C:\Quarevo\" & Unpacked), Unpacked)
        Next
        ' Alternatiff's files are expected in place even though its install steps logged
        ' exceptions.
        For Each Alternatiff In {"Front.tif", "alttiff.inf", "alttiff.ocx", "alttifflicense.dat"}
            Assert.True(File.Exists("C:\Program Files (x86)\Carreker\Alternatiff\" & Alternatiff), Alternatiff)
        Next
        ' These are values written by the Trusted Sites, ActiveX and System Config steps, which
        ' the log reports as complete.
        Assert.Equal(2, Registry.GetValue(InternetSettings & "ZoneMap\Domains\webcapture.example", "*", Nothing))
        Assert.Equal(0, Registry.GetValue(InternetSettings & "Zones\2", "1200", Nothing))
        Assert.Equal(&H800, Registry.GetValue(InternetSettings, "SecureProtocols", Nothing))
        Assert.Equal(2, Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Ole", "LegacyAuthenticationLevel", Nothing))
        Assert.Equal(1, Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\USB", "DisableSelectiveSuspend", Nothing))

        Dim Exceptions = FennoRix.MainForm._ExceptionMessage
        Assert.Contains("CleanUp did NOT Complete!", Exceptions)
        ' The error log holds the header, two line breaks, and then the whole accumulated
        ' exception text, including the CleanUp failure.
        Assert.Contains("Exception Log: " & vbCrLf & vbCrLf & Exceptions, File.ReadAllText(LogFile("ErrorLog")))
        Assert.True(MyProject.Forms.ErrorMessage.Visible)
        ' CleanUp records its failure without calling UpdateErrors: the window shows the rest.
        Assert.Equal(Exceptions.Remove(Exceptions.IndexOf("CleanUp did NOT Complete!")), MyProject.Forms.ErrorMessage.ErrorTB.Text)
        Assert.True(MyProject.Forms.ReSt.Visible)
        Assert.Equal("Installation Complete with Exceptions. See Error Log for Details", Main.StatusLabel.Text)
        Assert.Equal("Complete", Main.InstallButton.Text)
        ' The second click, on the button now labelled Complete, must dispose the main form rather
        ' than install again.
        Main.InstallButton.PerformClick()
        Assert.True(Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub RestartPromptYesRunsShutdown()
        ' Restart is called directly, without an install, so only the prompt's own behaviour is
        ' tested.
        Fresh().Restart()
        MyProject.Forms.ReSt.YesButton.PerformClick()
        Dim Waited = Diagnostics.Stopwatch.StartNew()
        ' Process.Start returns without waiting, so the test polls every 100 ms for up to 20
        ' seconds for shutdown.log. It then expects that log's single line to be the command the
        ' Yes button ran.
        Do Until File.Exists("shutdown.log") OrElse Waited.Elapsed.TotalSeconds > 20
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal({"shutdown /r /t 0"}, File.ReadAllLines("shutdown.log"))
    End Sub

    <Fact>
    Public Sub RestartPromptNoOnlyCloses()
        Fresh().Restart()
        Dim Prompt = MyProject.Forms.ReSt
        Prompt.NoButton.PerformClick()
        Assert.True(Prompt.IsDisposed)
        ' Waits a second so that any process that had been started would have had time to write
        ' shutdown.log before its absence is checked.
        Threading.Thread.Sleep(1000)
        Assert.False(File.Exists("shutdown.log"))
    End Sub

    <Fact>
    Public Sub AboutOpensInstallationInformation()
        Dim Main = Fresh()
        Main.Show()
        Main.InstallInformationToolStripMenuItem.PerformClick()
        Assert.True(MyProject.Forms.InstallInfo.Visible)
        Assert.NotNull(MyProject.Forms.InstallInfo.PictureBox1.Image)
    End Sub

    <Fact>
    Public Sub PreviousRangerIsRemovedOnYesThenInstalled()
        Dim Main = Fresh()
        ' Under Mono the names with and without the trailing backslash are separate folders, so
        ' both are made; the checks below use each spelling.
        Directory.CreateDirectory(RangerFolder)
        Directory.CreateDirectory(RangerFolder & "\")
        Directory.CreateDirectory("C:\ProgramData\Silver Bullet Technology\")
        Main.Show()
        Main.InstallButton.PerformClick()
        ' The install stops at the removal prompt before unpacking, so Ranger.exe must not exist
        ' yet.
        Assert.True(MyProject.Forms.RangerUninstall.Visible)
        Assert.False(File.Exists("C:\Quarevo\Ranger.exe"))
        MyProject.Forms.RangerUninstall.YesButton.PerformClick()
        Assert.False(Directory.Exists(RangerFolder & "\"))
        Assert.False(Directory.Exists("C:\ProgramData\Silver Bullet Technology\"))
        Dim Entries = LogEntries("InstallLog")
        ' Skip(5) passes over the log header. The four entries must show the folder being found,
        ' the removal, and then the unpack that continues the install.
        Assert.Equal({"Found Ranger Folder - " & RangerFolder, "Attempting Uninstall as Admin", "Uninstall Complete", "UnPack Complete"}, Entries.Skip(5).Take(4))
    End Sub

    <Fact>
    Public Sub PreviousRangerIsKeptOnNoThenInstalled()
        Dim Main = Fresh()
        ' The same two folders as the Yes test, made in the opposite order.
        Directory.CreateDirectory(RangerFolder & "\")
        Directory.CreateDirectory(RangerFolder)
        Main.Show()
        Main.InstallButton.PerformClick()
        MyProject.Forms.RangerUninstall.NoButton.PerformClick()
        ' No leaves the earlier folder in place, and the log goes straight from the find to the
        ' unpack.
        Assert.True(Directory.Exists(RangerFolder & "\"))
        Assert.Equal({"Found Ranger Folder - " & RangerFolder, "Uninstall Was Not Attempted", "UnPack Complete"}, LogEntries("InstallLog").Skip(5).Take(3))
    End Sub

    <Fact>
    Public Sub CR190RemovalWithoutItsUninstallersStillCleansUpAndInstalls()
        Dim Main = Fresh()
        ' The scanner type selects the CR135-CR190 removal path.
        FennoRix.MainForm._ScannerType = "CR135-CR190"
        Directory.CreateDirectory(RangerFolder & "\")
        Main.Show()
        ' The removal window is opened directly rather than through Install.
        MyProject.Forms.Uninst.Show()
        ' Closes each message box the removal shows, as a user clicking OK would.
        Dim Boxes As New Windows.Forms.Timer With {.Interval = 500}
        ' PerformClick blocks while a message box is open. Only a timer ticking in that box's own
        ' message loop can close it, which is done here by closing every open modal form.
        AddHandler Boxes.Tick, Sub() Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(F) F.Modal).ToList().ForEach(Sub(F) F.Close())
        Boxes.Start()
        MyProject.Forms.Uninst.YesButton.PerformClick()
        Boxes.Stop()
        Assert.False(Directory.Exists(RangerFolder & "\"))
        Dim Entries = LogEntries("InstallLog")
        ' Even without its uninstallers, the CR190 path must log its steps in order, remove the
        ' folder and go on to unpack.
        Assert.Equal({"Starting uninstallation", "Uninstalling CR135 CR190 drivers", "CR190 uninstallation complete", "Removing Silver Bullet Technology directory from Program Files", "UnPack Complete"},
                     Entries.Skip(Array.IndexOf(Entries, "Starting uninstallation")).Take(5))
    End Sub
End Class
