''' <summary>
''' Removes scanner driver packages one model family at a time. Each routine runs the package's own
''' uninstaller silently with no window, waits for it to exit, and then deletes the folders it
''' leaves behind. Most routines first call Uninst.Close, log through MainForm._AddToLog, and check
''' that a known file or folder exists before starting anything, so an absent uninstaller is skipped
''' rather than started. Several routines set only rUninst's FileName and call MainUninst, which
''' supplies the remaining settings, runs the uninstaller and calls Other. The others build and run
''' their own Process objects inline. Other deletes the folder at Uninst._RangerLocal and a shared
''' folder under C:\ProgramData and then calls MainForm.Install, so it has to come after every
''' uninstaller in a sequence.
''' </summary>
Public Class UninstScripts

    ''' <summary>
    ''' Shared by every routine that runs a plug-in uninstaller, and its StartInfo settings carry
    ''' over from one use to the next. A routine that sets only FileName therefore runs with
    ''' whatever Arguments and window settings an earlier routine left, while MainUninst overwrites
    ''' all of them before starting.
    ''' </summary>
    Public Shared rUninst As New Process

    Public Shared Sub _Panini()
        'UNINSTALLER FOR PANINI SCANNER DRIVERS v4.0.3 ***NOT UPDATED FOR v4.2.17
        Try
            ' Uninst is closed before any folder is touched, and the three-second sleep that
            ' follows delays the deletions. No uninstaller executable is run in this routine; the
            ' folders are simply deleted recursively.
            Uninst.Close()
            Threading.Thread.Sleep(3000)
            MainForm._AddToLog("Uninstalling Panini drivers")
            Dim PaniniFolder As String
            ' This routine never calls Other or MainForm.Install.
            If My.Computer.FileSystem.DirectoryExists(Uninst._RangerLocal) Then
                ' Recursive delete. If any file inside cannot be removed it throws, and the Catch
                ' shows the message with the exception's source without trying the vendor folder
                ' below.
                IO.Directory.Delete(Uninst._RangerLocal, True)
            End If
            ' The vendor folder is looked for under Program Files (x86) when
            ' MainForm._Is64BitOperatingSystem reports a 64-bit system, and under Program Files
            ' otherwise.
            If MainForm._Is64BitOperatingSystem() Then
                PaniniFolder = "C:\Program Files (x86)\Panini\"
            Else
                PaniniFolder = "C:\Program Files\Panini\"
            End If
            If My.Computer.FileSystem.DirectoryExists(PaniniFolder) Then
                IO.Directory.Delete(PaniniFolder, True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " - " & ex.Source)
        End Try
    End Sub

    ''' <summary>
    ''' Runs up to two package uninstallers, each behind its own file check. Each branch that runs
    ''' ends by calling Other, which deletes folders and starts MainForm.Install.
    ''' </summary>
    Public Shared Sub _PVA()
        'UNINSTALLER FOR SMARTSOURCE PVA AND SMARTSOURCE ELITE SCANNER DRIVER v4.2.14
        Try
            Uninst.Close()
            Dim sourceProgram As New Process
            Dim SmartSource As New Process
            MainForm._AddToLog("Uninstalling Smartource PVA and SmartSource Elite drivers")

            ' This uninstaller lives inside _RangerLocal, so WaitForExit must return before that
            ' folder is moved and deleted below.
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Burroughs-SmartPVA\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Burroughs-SmartPVA\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.Start()
                rUninst.WaitForExit()
                ' Directory.Move throws an IOException if C:\ToBeDeleted already exists or lies on
                ' another volume. The Catch then reports through ErrorMessage.UpdateErrors and
                ' Other is not reached.
                IO.Directory.Move(Uninst._RangerLocal, "C:\ToBeDeleted\")
                Threading.Thread.Sleep(1000)
                ' The moved copy is deleted after a one-second sleep, so Other finds nothing at
                ' _RangerLocal and skips its own delete of that folder.
                IO.Directory.Delete("C:\ToBeDeleted", True)
                Other()
            End If

            ' This path lies under _RangerLocal, which the first branch moves away and deletes.
            ' After that branch has run, this check only succeeds if the folder has been recreated
            ' in the meantime.
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\uninst_SmartSourcePVA.exe") Then
                SmartSource.StartInfo.FileName = Uninst._RangerLocal & "Ranger\uninst_SmartSourcePVA.exe"
                SmartSource.StartInfo.Arguments = "/S"
                SmartSource.StartInfo.UseShellExecute = False
                SmartSource.StartInfo.RedirectStandardInput = False
                SmartSource.StartInfo.RedirectStandardOutput = False
                SmartSource.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                SmartSource.StartInfo.CreateNoWindow = True
                SmartSource.Start()
                SmartSource.WaitForExit()
                ' The next uninstaller is looked for only after the first has exited. Its folder
                ' is deleted only after it too has exited, because the executable sits inside that
                ' folder.
                If My.Computer.FileSystem.FileExists("C:\SmartSource\UNWISE.exe") Then
                    sourceProgram.StartInfo.FileName = "C:\SmartSource\UNWISE.exe"
                    sourceProgram.StartInfo.Arguments = "/S"
                    sourceProgram.StartInfo.UseShellExecute = False
                    sourceProgram.StartInfo.RedirectStandardInput = False
                    sourceProgram.StartInfo.RedirectStandardOutput = False
                    sourceProgram.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    sourceProgram.StartInfo.CreateNoWindow = True
                    sourceProgram.Start()
                    sourceProgram.WaitForExit()
                    If My.Computer.FileSystem.DirectoryExists("C:\SmartSource\") Then
                        My.Computer.FileSystem.DeleteDirectory("C:\SmartSource\", FileIO.DeleteDirectoryOption.DeleteAllContents)
                    End If
                End If
                ' Reached whenever the first uninstaller of this branch existed, whether or not
                ' the one in C:\SmartSource was found.
                Other()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the uninstaller path and hands off to MainUninst, which adds the silent switch and
    ''' window settings and then calls Other. When the uninstaller file is absent, nothing is
    ''' deleted and Install is not started.
    ''' </summary>
    Public Shared Sub _CR2555()
        'UNINSTALLER FOR CANON CR25 AND CR55 SCANNER DRIVERS v4.0.0
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling CR25 CR55 drivers")
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\uninst_CR-25_CR-55.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\uninst_CR-25_CR-55.exe"
                MainUninst()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as MainUninst written inline, except that a failure here is shown in a message
    ''' box instead of being passed to ErrorMessage.UpdateErrors.
    ''' </summary>
    Public Shared Sub _CR5080()
        'UNINSTALLER FOR CANON CR50 AND CR80 SCANNER DRIVERS v4.1.0
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling CR50 CR80 drivers")
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Canon-CR50CR80\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Canon-CR50CR80\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.RedirectStandardInput = False
                rUninst.StartInfo.RedirectStandardOutput = False
                rUninst.Start()
                rUninst.WaitForExit()
                MainForm._AddToLog("Main uninstallation complete")
                Other()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike most routines, this one does its own folder cleanup and calls MainForm.Install
    ''' directly instead of going through Other. A failed deletion therefore lands in this routine's
    ''' MsgBox handler.
    ''' </summary>
    Public Shared Sub _CR190()
        Dim filedeletion As New Process
        'UNINSTALLER FOR CANON CR135 AND CR190 SCANNER DRIVERS
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling CR135 CR190 drivers")
            ' If both uninstallers exist, the second assignment below wins, so
            ' uninst_CR-135i_CR-190i.exe is the one run. If neither exists, nothing is run.
            rUninst.StartInfo.FileName = ""
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Canon-CR135iCR190i\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Canon-CR135iCR190i\Uninstaller.exe"
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\uninst_CR-135i_CR-190i.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\uninst_CR-135i_CR-190i.exe"
            End If
            rUninst.StartInfo.UseShellExecute = False
            rUninst.StartInfo.RedirectStandardInput = False
            rUninst.StartInfo.RedirectStandardOutput = False
            rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            rUninst.StartInfo.CreateNoWindow = True
            ' The empty-string test is what skips Start when neither uninstaller was found.
            ' Without the reset to "" above, a FileName left on the shared rUninst by an earlier
            ' routine would be run instead.
            If rUninst.StartInfo.FileName <> "" Then
                rUninst.Start()
                rUninst.WaitForExit()
            End If

            filedeletion.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe"
            filedeletion.StartInfo.Arguments = "/S"
            filedeletion.StartInfo.RedirectStandardInput = False
            filedeletion.StartInfo.RedirectStandardOutput = False
            filedeletion.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            filedeletion.StartInfo.CreateNoWindow = True
            ' The path is built first and then checked, so the general uninstaller in _RangerLocal
            ' runs only when it is present.
            If My.Computer.FileSystem.FileExists(filedeletion.StartInfo.FileName) Then
                filedeletion.Start()
                filedeletion.WaitForExit()
            End If

            MainForm._AddToLog("CR190 uninstallation complete")
            ' Folder removal mirrors Other but uses My.Computer.FileSystem.DeleteDirectory. Each
            ' folder is checked first, so a missing one is skipped without error.
            If My.Computer.FileSystem.DirectoryExists(Uninst._RangerLocal) Then
                MainForm._AddToLog("Removing Silver Bullet Technology directory from Program Files")
                My.Computer.FileSystem.DeleteDirectory(Uninst._RangerLocal, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\ProgramData\Silver Bullet Technology\") Then
                MainForm._AddToLog("Removing Silver Bullet Technology from C:\ProgramData\")
                My.Computer.FileSystem.DeleteDirectory("C:\ProgramData\Silver Bullet Technology\", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            MsgBox("testing pause, remove when done")
            ' Install starts only after the modal message box above has been dismissed.
            MainForm.Install()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as _CR2555; only the uninstaller file name differs.
    ''' </summary>
    Public Shared Sub _CR180()
        'UNINSTALLER FOR CANON CR180 SCANNER DRIVER
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling CR180 drivers")
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\uninst_CR-180II.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\uninst_CR-180II.exe"
                MainUninst()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Three independent stages run in order: a standalone package folder, the plug-in uninstaller,
    ''' then the general uninstaller. Only the last stage leads to Other, so if the general
    ''' uninstaller is absent, nothing under _RangerLocal is deleted and Install is not started.
    ''' </summary>
    Public Shared Sub _Edge()
        'UNINSTALLER FOR SMARTSOURCE EDGE SCANNER V4.2.29
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling SmartSource Edge drivers")
            ' Only the folder is checked, not the executable inside it. If unins000.exe is
            ' missing, Start throws and the Catch skips every later stage.
            If My.Computer.FileSystem.DirectoryExists("C:\SmartSource Edge\") Then
                Dim sourceProgram As New Process
                sourceProgram.StartInfo.FileName = "C:\SmartSource Edge\unins000.exe"
                sourceProgram.StartInfo.Arguments = "/S"
                sourceProgram.StartInfo.UseShellExecute = False
                sourceProgram.StartInfo.RedirectStandardInput = False
                sourceProgram.StartInfo.RedirectStandardOutput = False
                sourceProgram.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                sourceProgram.StartInfo.CreateNoWindow = True
                sourceProgram.Start()
                sourceProgram.WaitForExit()
                ' The folder is deleted only after the uninstaller inside it has exited.
                IO.Directory.Delete("C:\SmartSource Edge\", True)
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\SS_Edge\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\SS_Edge\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.RedirectStandardInput = False
                rUninst.StartInfo.RedirectStandardOutput = False
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.Start()
                rUninst.WaitForExit()
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe") Then
                Dim FileDeleterProcess As New Process
                FileDeleterProcess.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe"
                FileDeleterProcess.StartInfo.Arguments = "/S"
                FileDeleterProcess.StartInfo.UseShellExecute = False
                FileDeleterProcess.StartInfo.RedirectStandardInput = False
                FileDeleterProcess.StartInfo.RedirectStandardOutput = False
                FileDeleterProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                FileDeleterProcess.StartInfo.CreateNoWindow = True
                FileDeleterProcess.Start()
                FileDeleterProcess.WaitForExit()
                Other()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    Public Shared Sub _Micro()
        'UNINSTALLER FOR SMARTSOURCE MICRO SCANNER V4.2.29
        Try
            Uninst.Close()
            ' Declared without an instance; one is created only inside the folder branch below.
            Dim FileDeleterProcess As Process
            MainForm._AddToLog("Uninstalling SmartSource Micro drivers")
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Unisys-SmartSourceMicroEX\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Unisys-SmartSourceMicroEX\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.RedirectStandardInput = False
                rUninst.StartInfo.RedirectStandardOutput = False
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.Start()
                rUninst.WaitForExit()
            End If
            ' Other is called whenever this folder exists, even when its general uninstaller is
            ' missing, so cleanup and Install still happen in that case. If the folder is absent,
            ' neither happens.
            If My.Computer.FileSystem.DirectoryExists(Uninst._RangerLocal & "Ranger\") Then
                FileDeleterProcess = New Process
                FileDeleterProcess.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe"
                FileDeleterProcess.StartInfo.Arguments = "/S"
                FileDeleterProcess.StartInfo.UseShellExecute = False
                FileDeleterProcess.StartInfo.RedirectStandardInput = False
                FileDeleterProcess.StartInfo.RedirectStandardOutput = False
                FileDeleterProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                FileDeleterProcess.StartInfo.CreateNoWindow = True
                If My.Computer.FileSystem.FileExists(FileDeleterProcess.StartInfo.FileName) Then
                    FileDeleterProcess.Start()
                    FileDeleterProcess.WaitForExit()
                End If
                Other()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike _Edge, this routine calls Other on every path that does not throw, so folder cleanup
    ''' and MainForm.Install run even when none of the three uninstallers was found.
    ''' </summary>
    Public Shared Sub _TSCX30()
        'UNINSTALLER FOR CX30 AND TS SERIES SCANNER DRIVERS v4.0.3 ***UPDATED FOR v4.2.17
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling CX30 and TS Series drivers")

            ' The standalone package path is fixed under C:\Program Files with no 64-bit check.
            ' Its folder is deleted only after its uninstaller has exited.
            If My.Computer.FileSystem.FileExists("C:\Program Files\TellerScan\Drivers\unins000.exe") Then
                Dim sourceProgram As New Process
                sourceProgram.StartInfo.FileName = "C:\Program Files\TellerScan\Drivers\unins000.exe"
                sourceProgram.StartInfo.Arguments = "/S"
                sourceProgram.StartInfo.UseShellExecute = False
                sourceProgram.StartInfo.RedirectStandardInput = False
                sourceProgram.StartInfo.RedirectStandardOutput = False
                sourceProgram.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                sourceProgram.StartInfo.CreateNoWindow = True
                sourceProgram.Start()
                sourceProgram.WaitForExit()
                My.Computer.FileSystem.DeleteDirectory("C:\Program Files\TellerSCan\", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\DigitalCheck-TSSeries\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\DigitalCheck-TSSeries\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.RedirectStandardInput = False
                rUninst.StartInfo.RedirectStandardOutput = False
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.Start()
                rUninst.WaitForExit()
                MainForm._AddToLog("Main uninstallation complete")
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe") Then
                Dim FileDeleterProcess As New Process
                FileDeleterProcess.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe"
                FileDeleterProcess.StartInfo.Arguments = "/S"
                FileDeleterProcess.StartInfo.RedirectStandardInput = False
                FileDeleterProcess.StartInfo.RedirectStandardOutput = False
                FileDeleterProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                FileDeleterProcess.StartInfo.CreateNoWindow = True
                FileDeleterProcess.Start()
                FileDeleterProcess.WaitForExit()
            End If
            Other()
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Same order as _TSCX30 without the standalone package: plug-in uninstaller, general
    ''' uninstaller, then Other unless something threw.
    ''' </summary>
    Public Shared Sub _Epson()
        'UNINSTALLER FOR EPSON ADS-1200 SCANNER DRIVER v4.1.01
        Try
            Uninst.Close()
            MainForm._AddToLog("Uninstalling Epson CaptureOne drivers")
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Epson-CaptureOne\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\Epson-CaptureOne\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.RedirectStandardInput = False
                rUninst.StartInfo.RedirectStandardOutput = False
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.Start()
                rUninst.WaitForExit()
                MainForm._AddToLog("Main uninstallation complete")
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe") Then
                Dim FileDeleterProcess As New Process
                FileDeleterProcess.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe"
                FileDeleterProcess.StartInfo.Arguments = "/S"
                FileDeleterProcess.StartInfo.UseShellExecute = False
                FileDeleterProcess.StartInfo.RedirectStandardInput = False
                FileDeleterProcess.StartInfo.RedirectStandardOutput = False
                FileDeleterProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                FileDeleterProcess.StartInfo.CreateNoWindow = True
                FileDeleterProcess.Start()
                FileDeleterProcess.WaitForExit()
            End If
            Other()
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    Public Shared Sub _RDM()
        'UNINSTALLER FOR RDM EC7000i DRIVER
        Try
            Dim rdmprocess As Process
            Dim UnwiseExe As String
            Dim RDMCORP As String = Nothing
            Uninst.Close()
            MainForm._AddToLog("Uninstalling RDM EC7000 and UEC7000 drivers")

            ' Both paths come from the same branch, so the uninstaller and the folder deleted
            ' after it always share one Program Files root. The Nothing given to RDMCORP above is
            ' always replaced.
            If MainForm._Is64BitOperatingSystem() Then
                UnwiseExe = "C:\Program Files (x86)\RDM CORPORATION\CHECK IMAGING\Utils\UNWISE.exe"
                RDMCORP = "C:\Program Files (x86)\RDM CORPORATION\"
            Else
                UnwiseExe = "C:\Program Files\RDM CORPORATION\CHECK IMAGING\Utils\UNWISE.exe"
                RDMCORP = "C:\Program Files\RDM CORPORATION\"
            End If

            ' UNWISE.exe runs from inside Utils, so it is waited on before the whole RDM
            ' CORPORATION folder is deleted.
            If My.Computer.FileSystem.FileExists(UnwiseExe) Then
                MainForm._AddToLog("Uninstalling RDM driver components.")
                rdmprocess = New Process
                rdmprocess.StartInfo.FileName = UnwiseExe
                rdmprocess.StartInfo.Arguments = "/S"
                rdmprocess.StartInfo.UseShellExecute = False
                rdmprocess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rdmprocess.StartInfo.CreateNoWindow = True
                rdmprocess.Start()
                rdmprocess.WaitForExit()
                IO.Directory.Delete(RDMCORP, True)
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\RDMScanner\Uninstaller.exe") Then
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\RDMScanner\Uninstaller.exe"
                rUninst.StartInfo.Arguments = "/S"
                rUninst.StartInfo.UseShellExecute = False
                rUninst.StartInfo.RedirectStandardInput = False
                rUninst.StartInfo.RedirectStandardOutput = False
                rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                rUninst.StartInfo.CreateNoWindow = True
                rUninst.Start()
                rUninst.WaitForExit()
            End If
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe") Then
                Dim FileDeleterProcess As New Process
                FileDeleterProcess.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Ranger Uninstall.exe"
                FileDeleterProcess.StartInfo.Arguments = "/S"
                FileDeleterProcess.StartInfo.UseShellExecute = False
                FileDeleterProcess.StartInfo.RedirectStandardInput = False
                FileDeleterProcess.StartInfo.RedirectStandardOutput = False
                FileDeleterProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                FileDeleterProcess.StartInfo.CreateNoWindow = True
                FileDeleterProcess.Start()
                FileDeleterProcess.WaitForExit()
            End If
            ' Runs even when neither uninstaller was found. A failure anywhere above is shown with
            ' its source, and Other is then skipped.
            Other()
        Catch ex As Exception
            MsgBox(ex.Message & " - " & ex.Source)
        End Try
    End Sub

    ''' <summary>
    ''' This routine and the two after it do not call Uninst.Close, and they log only when the
    ''' uninstaller exists, so an absent package leaves no log entry.
    ''' </summary>
    Public Shared Sub _Excella()
        'UNINSTALLER FOR MAGTEK EXCELLA
        Try
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\uninst_Excella.exe") Then
                MainForm._AddToLog("Uninstalling MagTek Excella drivers")
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\uninst_Excella.exe"
                MainUninst()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    Public Shared Sub _MDX()
        'UNINSTALLER FOR MAGTEK MDX
        Try
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\MagTek_MDX\Uninstaller.exe") Then
                MainForm._AddToLog("Uninstalling MagTek MDX drivers")
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner plug-ins\MagTek_MDX\Uninstaller.exe"
                MainUninst()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    Public Shared Sub _iFX()
        'UNINSTALLER FOR CUMMINS/ALLISON iFX
        Try
            If My.Computer.FileSystem.FileExists(Uninst._RangerLocal & "Ranger\Scanner Plug-ins\CumminsAllisoniFX\Uninstaller.exe") Then
                MainForm._AddToLog("Uninstalling Cummins-Allison iFX drivers")
                rUninst.StartInfo.FileName = Uninst._RangerLocal & "Ranger\Scanner Plug-ins\CumminsAllisoniFX\Uninstaller.exe"
                MainUninst()
            End If
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Precondition: rUninst.StartInfo.FileName must already hold the uninstaller path. Every other
    ''' StartInfo setting is overwritten here, so leftovers from earlier routines have no effect.
    ''' The uninstaller runs with /S and no window, and is waited on before Other deletes folders
    ''' and starts the install.
    ''' </summary>
    Public Shared Sub MainUninst()
        Try
            rUninst.StartInfo.Arguments = "/S"
            rUninst.StartInfo.UseShellExecute = False
            rUninst.StartInfo.RedirectStandardInput = False
            rUninst.StartInfo.RedirectStandardOutput = False
            rUninst.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            rUninst.StartInfo.CreateNoWindow = True
            ' Start throws if FileName names a missing file. Every caller shown checks FileExists
            ' first, so that happens only if the file disappears between the check and this call.
            rUninst.Start()
            rUninst.WaitForExit()
            MainForm._AddToLog("Main uninstallation complete")
            ' Other has its own Catch, so its failures are reported there and never reach the
            ' handler below.
            Other()
        Catch
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

    ''' <summary>
    ''' Final step shared by most routines. It deletes the folder at Uninst._RangerLocal and the
    ''' shared folder under C:\ProgramData, each only if present, then calls MainForm.Install.
    ''' Because Install comes after the deletions, a failed delete skips it: the exception goes to
    ''' the Catch, which shows the message and also calls ErrorMessage.UpdateErrors.
    ''' </summary>
    Public Shared Sub Other()
        Try
            If My.Computer.FileSystem.DirectoryExists(Uninst._RangerLocal) Then
                MainForm._AddToLog("Removing Silver Bullet Technology directory from Program Files")
                ' Deletes everything under _RangerLocal, including any plug-in uninstallers that
                ' were not run. Other must therefore be called only after the uninstallers it
                ' depends on have exited.
                IO.Directory.Delete(Uninst._RangerLocal, True)
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\ProgramData\Silver Bullet Technology\") Then
                MainForm._AddToLog("Removing Silver Bullet Technology from C:\ProgramData\")
                IO.Directory.Delete("C:\ProgramData\Silver Bullet Technology\", True)
            End If
            MainForm.Install()
        Catch ex As Exception
            MsgBox(ex.Message)
            ErrorMessage.UpdateErrors()
        End Try
    End Sub

End Class
