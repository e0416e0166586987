Imports FennoRix.My

Public Class RuleTests
    <Fact>
    Public Sub LogHeaderIsWrittenOnceAndCheckAddsNoLine()
        ' The first CHECK writes only the five header lines; Skip(4) below shows the fifth is the
        ' administrator line, and that the second CHECK added nothing.
        Fresh()
        FennoRix.MainForm._AddToLog("CHECK")
        Assert.Equal(5, LogEntries("InstallLog").Length)
        FennoRix.MainForm._AddToLog("CHECK")
        FennoRix.MainForm._AddToLog("First Step")
        Dim Entries = LogEntries("InstallLog")
        ' The "Log For " header must appear once however many calls are made.
        Assert.Equal(1, Entries.Count(Function(E) E.StartsWith("Log For ")))
        Assert.Equal({"Application is running with Administrator Rights", "First Step"}, Entries.Skip(4))
    End Sub

    <Fact>
    Public Sub UnwritableLogFolderIsReportedOnce()
        Fresh()
        ' A file in the log folder's place makes folder creation fail for both logs.
        File.WriteAllText("C:\ProgramData\Quarevo", "a file where the log folder belongs")
        FennoRix.MainForm._AddToLog("CHECK")
        FennoRix.MainForm._AddToLog("First Step")
        FennoRix.MainForm._AddToErrorLog("First Error")
        ' Three logging calls leave exactly one message, not one per failed write.
        Assert.Equal("Cannot Create/Append Log Files in C:\ProgramData\", FennoRix.MainForm._ExceptionMessage)
        Assert.Equal(FennoRix.MainForm._ExceptionMessage, MyProject.Forms.ErrorMessage.ErrorTB.Text)
    End Sub

    <Fact>
    Public Sub ScannerTypeChoosesTheSettingsFiles()
        Dim Main = Fresh()
        FennoRix.MainForm._ScannerType = "Elite"
        ' Nothing unpacked yet, so there is no settings file to copy into the plug-in folder.
        Main.RangerFiles()
        ' StartsWith is used because more detail follows the message.
        Assert.StartsWith("Ranger File Copy did NOT Complete!", FennoRix.MainForm._ExceptionMessage)
        Main.UnPack()
        Assert.Equal(Resources.Burroughs_SmartPVA_Elite, File.ReadAllText("C:\Quarevo\Burroughs-SmartPVA.ini"))
        Assert.Equal(Resources.GenericOptions_Elite, File.ReadAllText("C:\Quarevo\GenericOptions.ini"))
        ' Only the two Elite settings files are written.
        Assert.Equal(2, Directory.GetFiles(".", "*.ini").Length)
    End Sub

    <Fact>
    Public Sub AdminNoScannerSkipsTheDriverTheSettingsAndTheRangerCheck()
        Dim Main = Fresh()
        FennoRix.MainForm._ScannerType = "AdminNoScanner"
        ' The Ranger folder exists, yet no removal prompt must appear.
        Directory.CreateDirectory("C:\Program Files (x86)\Silver Bullet Technology")
        Main.Show()
        Main.InstallButton.PerformClick()
        Dim Entries = LogEntries("InstallLog")
        ' Right after unpack comes the Alternatiff step, with no driver or settings step between
        ' them.
        Assert.Equal({"UnPack Complete", "Alternatiff was NOT Installed - Exception"}, Entries.Skip(5).Take(2))
        Assert.DoesNotContain("Ranger", FennoRix.MainForm._ExceptionMessage)
    End Sub
End Class
