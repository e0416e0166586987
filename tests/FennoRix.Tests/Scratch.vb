Imports System.Security.Principal
Imports System.Threading
Imports FennoRix.My

''' <summary>
''' Puts each test in a new working folder, where Mono keeps every C:\ path as a file name, with
''' new default forms, the per-run fields cleared and the principal the program sets as it starts.
''' </summary>
Module Scratch
    Public Function Fresh() As FennoRix.MainForm
        Directory.SetCurrentDirectory(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "FennoRix-" & Guid.NewGuid().ToString("N"))).FullName)
        Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent())
        MyProject.Forms.ErrorMessage = Nothing
        MyProject.Forms.InstallInfo = Nothing
        MyProject.Forms.MainForm = Nothing
        MyProject.Forms.RangerUninstall = Nothing
        MyProject.Forms.ReSt = Nothing
        MyProject.Forms.Uninst = Nothing
        FennoRix.MainForm._ScannerType = "TSSeries"
        FennoRix.MainForm._ExceptionMessage = Nothing
        FennoRix.MainForm._InstallStarted = False
        FennoRix.MainForm._LogStarted = False
        FennoRix.MainForm._ErrorLogStarted = False
        FennoRix.MainForm._ErrorLogError = False
        Return MyProject.Forms.MainForm
    End Function

    Public Function LogFile(Kind As String) As String
        Return "C:\ProgramData\Quarevo\Quarevo_" & Date.Now.ToString("yyyyMMdd") & "_" & Kind & ".txt"
    End Function

    ''' <summary>The entries of today's install or error log, without their times.</summary>
    Public Function LogEntries(Kind As String) As String()
        Return Array.ConvertAll(File.ReadAllLines(LogFile(Kind)), Function(L) If(L.Contains(" - "), L.Substring(L.IndexOf(" - ") + 3), L))
    End Function
End Module
