' Installs a scanner software bundle from a single window. It writes embedded installers and
' settings files to a staging folder, runs them silently, sets browser zone and system registry
' values, then empties the staging folder and offers a restart. Load checks the Windows major
' version and the administrator role. The Install button either calls Install directly or, for
' every scanner type except AdminNoScanner, goes through Uninstall, which calls Install only when
' no driver folder is found. Install runs each step in a fixed order on the UI thread; each step
' catches its own exceptions and appends to the shared _ExceptionMessage, which picks the final
' message, while _AddToLog and _AddToErrorLog write per-day text files under ProgramData.
Imports System.Threading
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Win32


''' <summary>
''' Every field is Shared, so the state of one run lives in these fields and is visible to the other
''' forms that read or call them.
''' </summary>
Public Class MainForm
    'Common Delclarations
    Public Shared _ScannerType As String = "TSSeries"
    ''' <summary>
    ''' Set only by MainForm_Load and then reused by AdminCheck for the info text and by both log
    ''' headers, so a log written before Load runs shows an empty OS line.
    ''' </summary>
    Public Shared _OSSupport As String
    ''' <summary>
    ''' Suffix appended to _OSSupport in AdminCheck; it stays unset when the OS check fails, because
    ''' AdminCheck is then never called.
    ''' </summary>
    Public Shared _AdminRights As String
    ''' <summary>
    ''' Holds the entry assembly's simple name, not a version number; Load shows it in RangerLabel.
    ''' </summary>
    Public Shared Version As String = System.Reflection.Assembly.GetEntryAssembly().GetName().Name
    ''' <summary>
    ''' Starts as Nothing and every failing step appends a block to it. In VB, Nothing compares
    ''' equal to "", so a run with no failures takes Install's success branch.
    ''' </summary>
    Public Shared _ExceptionMessage As String
    ''' <summary>
    ''' Points into the staging folder that UnPack fills; RangerInstall checks that it exists before
    ''' launching it.
    ''' </summary>
    Public Shared _Installer As String = "C:\Quarevo\Ranger.exe"
    Public Shared _UninstallPath As String = "\Ranger\Ranger Uninstall.exe"
    ''' <summary>
    ''' Set at the very start of Install and never cleared, so any later click on the Install button
    ''' closes the form instead of installing again.
    ''' </summary>
    Public Shared _InstallStarted As Boolean = False
    ''' <summary>
    ''' Becomes True after the first successful _AddToLog call writes the header. The header
    ''' therefore appears once per process run, even if the date changes and a new day's file is
    ''' started.
    ''' </summary>
    Public Shared _LogStarted As Boolean = False
    Public Shared _ErrorLogStarted As Boolean = False
    ''' <summary>
    ''' Latch that lets an error-log failure reach _ExceptionMessage only once. Only a failing CHECK
    ''' call in _AddToLog resets it.
    ''' </summary>
    Public Shared _ErrorLogError As Boolean = False
    ''' <summary>
    ''' Counts the retries CleanUp has used. It is never reset, so the limit of two retries covers
    ''' the whole process run, not each call.
    ''' </summary>
    Public Shared _CleanUpCount As Integer = 0

    'Determines if the OS is 64 bit
    Public Shared Function _Is64BitOperatingSystem() As Boolean
        ' SystemX86 resolves to System32 on 32-bit Windows and to a different folder on 64-bit
        ' Windows, so a path without SYSTEM32 means a 64-bit OS whatever the bitness of this
        ' process.
        Dim pathx86 As String = Environment.GetFolderPath(Environment.SpecialFolder.SystemX86)
        If Not pathx86.ToUpper().Contains("SYSTEM32") Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Writes every embedded installer, plus the .ini for the selected scanner type, to
    ''' C:\Quarevo. Later steps read them from there.
    ''' </summary>
    Public Sub UnPack()
        'Call unpack command for each file that needs to be unpacked
        'UnPack Embedded Resourcecs into C:\Quarevo\
        Try
            ' WriteAllBytes overwrites files left by an earlier run. If any write throws, the
            ' remaining writes and the .ini step are skipped and the catch records the failure.
            If Not Directory.Exists("C:\Quarevo") Then Directory.CreateDirectory("C:\Quarevo")
            File.WriteAllBytes("C:\Quarevo\" & "Ranger.exe", My.Resources.RangerForDigitalCheck_TSSeries4_2_15_0_1_3_0_1)
            File.WriteAllBytes("C:\Quarevo\" & "Quarevo_WebCaptureLink_SCO1.exe", My.Resources.Quarevo_WebCaptureLink_SCO1)
            File.WriteAllBytes("C:\Quarevo\" & "setup.dat", My.Resources.setup)
            File.WriteAllBytes("C:\Quarevo\" & "Quarevo_SupportPortal.exe", My.Resources.Quarevo_SupportPortal)
            File.WriteAllBytes("C:\Quarevo\" & "SetupZiptrc.exe", My.Resources.SetupZiptrc)
            File.WriteAllBytes("C:\Quarevo\" & "ImageCopy.exe", My.Resources.ImageCopy)

            'Write the correct scanner .ini file to C:\Quarevo\
            If _ScannerType = "CR135-CR190" Then
                ' The scanner checks are separate If blocks, not ElseIf, but the strings are
                ' distinct, so at most one branch runs.
                Dim FileLocation As String = "C:\Quarevo\Canon-CR135iCR190i.ini"
                Dim FileContent As String = My.Resources.Canon_CR135iCR190i
                File.WriteAllText(FileLocation, FileContent)
            End If
            If _ScannerType = "CX30" Then
                Dim FileLocation As String = "C:\Quarevo\DigitalCheck-TSSeries.ini"
                Dim FileContent As String = My.Resources.DigitalCheck_TSSeries
                File.WriteAllText(FileLocation, FileContent)
            End If
            If _ScannerType = "Panini" Then
                Dim FileLocation As String = "C:\Quarevo\Panini-VisionAPI.ini"
                Dim FileContent As String = My.Resources.Panini_VisionAPI
                File.WriteAllText(FileLocation, FileContent)
            End If
            ' Elite writes two files. The GenericOptions.ini name is shared with the SmartSource
            ' branch, and RangerFiles copies it into the same plug-in folder for both types.
            If _ScannerType = "Elite" Then
                Dim FileLocationScanner As String = "C:\Quarevo\Burroughs-SmartPVA.ini"
                Dim FileLocationGeneric As String = "C:\Quarevo\GenericOptions.ini"
                Dim FileContentScanner As String = My.Resources.Burroughs_SmartPVA_Elite
                Dim FileContentGeneric As String = My.Resources.GenericOptions_Elite
                File.WriteAllText(FileLocationScanner, FileContentScanner)
                File.WriteAllText(FileLocationGeneric, FileContentGeneric)
            End If
            If _ScannerType = "SmartSource" Then
                Dim FileLocationGeneric As String = "C:\Quarevo\GenericOptions.ini"
                Dim FileContentGeneric As String = My.Resources.GenericOptions_PVA
                File.WriteAllText(FileLocationGeneric, FileContentGeneric)
            End If
            _AddToLog("UnPack Complete")
        Catch ex As Exception
            ' Install carries on after this. Later steps then either find their file missing and
            ' record that, or throw when they launch it.
            _ExceptionMessage = _ExceptionMessage & "Unpack did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Unpack did NOT Complete - Exception")
        End Try
    End Sub
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set Some Variables
        Dim OSVersion As System.Version = Environment.OSVersion.Version

        'Set Progress Bar Values
        ProgressBar1.Style = ProgressBarStyle.Continuous
        ' Range 0 to 100 with step 1 is the unit UpdateProgressBar counts in; targets passed by
        ' Install stay at or below 95 before the final set to 100.
        ProgressBar1.Step = 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 0

        'Set Default Text Values
        RangerLabel.Text = Version
        MainInfoTB.Text = ""
        InstallButton.Visible = False
        ' A height of 0 leaves the height unbounded, so with AutoSize the label grows downward
        ' while its width stays capped at 400 pixels.
        MainInfo.MaximumSize = New Size(400, 0)
        MainInfo.AutoSize = True
        StatusLabel.Text = "Checking Operating System..."
        'Determine OS Type and if it is supported
        If OSVersion.Major = 6 Then
            ' Only major version 6 shows the button and runs AdminCheck; any other major number
            ' leaves the button hidden and records the unsupported text.
            InstallButton.Visible = True
            _OSSupport = "This version of Windows is supported"
            AdminCheck()
        Else
            _OSSupport = "This version of Windows is NOT supported"
            MainInfoTB.Text = _OSSupport
        End If
    End Sub
    ''' <summary>
    ''' The button stays visible for a non-administrator and only its caption changes, so Install
    ''' can still run; its HKLM and Program Files steps would then fail into their own catch blocks.
    ''' </summary>
    Public Sub AdminCheck()
        'Determine if App is running as Admin
        StatusLabel.Text = "Checking for Administrative Rights..."
        ' Update forces a repaint right away, because this runs on the UI thread without returning
        ' to the message loop.
        StatusLabel.Update()
        If My.User.IsInRole(BuiltInRole.Administrator) Then
            _AdminRights = " and this application is running with Administrative Rights. Please click Install to continue."
            InstallButton.Text = "Install"
        Else
            _AdminRights = " and this application is NOT running with Administrative Rights. Please exit the application and relaunch as an Administrator."
            InstallButton.Text = "Non-Admin Install"
        End If
        MainInfoTB.Text = _OSSupport & _AdminRights
        StatusLabel.Text = "Ready..."
    End Sub
    ''' <summary>
    ''' Moves the bar one unit every 25 ms until it reaches Prg, so going from 50 to 85 takes 35
    ''' steps, about 0.9 seconds, with the UI thread blocked. A target at or below the current value
    ''' returns at once, and a target above 100 would throw when Value passes Maximum.
    ''' </summary>
    Public Sub UpdateProgressBar(ByVal Prg As Integer)
        'Set Up the ProgressBar control
        While ProgressBar1.Value < Prg
            ProgressBar1.Value += 1
            ProgressBar1.Update()
            Thread.Sleep(25)
        End While
    End Sub
    ''' <summary>
    ''' Each call opens, appends to and closes the file, so no handle is held between steps and
    ''' every entry lands on disk even if the process ends later.
    ''' </summary>
    Public Shared Sub _AddToLog(ByVal AddText As String)
        Try
            'Get Time Info for File Name
            Dim LogTime As Date = Date.Now
            Dim LogFormat As String = "yyyyMMdd"
            Dim LogString As String = LogTime.ToString(LogFormat)

            'Determine and Create Log File
            Dim LogFile As String = "C:\ProgramData\Quarevo\" & "Quarevo_" & LogString & "_InstallLog.txt"

            If Not Directory.Exists("C:\ProgramData\Quarevo") Then Directory.CreateDirectory("C:\ProgramData\Quarevo")
            If Not File.Exists(LogFile) Then File.Create(LogFile).Dispose()

            Dim Log = File.AppendText(LogFile)

            'Add Entry to Log File

            If Not _LogStarted Then
                Log.WriteLine("***************************************************************************")
                Log.WriteLine(System.DateTime.Now & " - Log For " & My.Application.Info.AssemblyName)
                Log.WriteLine("***************************************************************************")
                Log.WriteLine(System.DateTime.Now & " - " & _OSSupport)
                ' Checks the role again on its own instead of reading _AdminRights, so the header
                ' is correct even when AdminCheck never ran.
                If My.User.IsInRole(BuiltInRole.Administrator) Then
                    Log.WriteLine(System.DateTime.Now & " - Application is running with Administrator Rights")
                Else
                    Log.WriteLine(System.DateTime.Now & " - Application is NOT running with Administrator Rights - Error")
                End If
                _LogStarted = True
            End If
            ' "CHECK" is a probe. It writes only the header if this is the first call, otherwise
            ' nothing, and exists so a failed write can be reported.
            If AddText <> "CHECK" Then Log.WriteLine(System.DateTime.Now & " - " & AddText)

            'Clse FIle
            Log.Flush()
            Log.Dispose()
            Log.Close()

        Catch ex As Exception
            ' Only a CHECK call reports a failure; ordinary entries that cannot be written are
            ' dropped silently.
            If AddText = "CHECK" Then
                ' Clears the latch so this new failure reaches _ExceptionMessage even if an
                ' earlier error-log failure was already reported.
                _ErrorLogError = False
                _AddToErrorLog("Cannot Write to Install Log - Error")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same structure as _AddToLog but with a separate daily file and its own header flag, and it
    ''' writes every text it is given, with no probe value.
    ''' </summary>
    Public Shared Sub _AddToErrorLog(ByVal AddText As String)
        Try
            'Get Time Info for File Name
            Dim LogTime As Date = Date.Now
            Dim LogFormat As String = "yyyyMMdd"
            Dim LogString As String = LogTime.ToString(LogFormat)

            'Determine and Create Log File
            Dim LogFile As String = "C:\ProgramData\Quarevo\" & "Quarevo_" & LogString & "_ErrorLog.txt"

            If Not Directory.Exists("C:\ProgramData\Quarevo") Then Directory.CreateDirectory("C:\ProgramData\Quarevo")
            If Not File.Exists(LogFile) Then File.Create(LogFile).Dispose()

            Dim Log = File.AppendText(LogFile)

            'Add Entry to Error Log File

            If Not _ErrorLogStarted Then
                Log.WriteLine("***************************************************************************")
                Log.WriteLine(System.DateTime.Now & " - Error Log For " & My.Application.Info.AssemblyName)
                Log.WriteLine("***************************************************************************")
                Log.WriteLine(System.DateTime.Now & " - " & _OSSupport)
                If My.User.IsInRole(BuiltInRole.Administrator) Then
                    Log.WriteLine(System.DateTime.Now & " - Application is running with Administrator Rights")
                Else
                    Log.WriteLine(System.DateTime.Now & " - Application is NOT running with Administrator Rights - Error")
                End If
                _ErrorLogStarted = True
            End If
            Log.WriteLine(System.DateTime.Now & " - " & AddText)

            'Clse FIle
            Log.Flush()
            Log.Dispose()
            Log.Close()

        Catch ex As Exception
            ' While the latch is set, further error-log failures are dropped, so the dialog text
            ' and _ExceptionMessage receive this failure once.
            If Not _ErrorLogError Then
                ' This text comes only from _AddToLog's probe path, so it means both logs failed.
                If AddText = "Cannot Write to Install Log - Error" Then
                    _ExceptionMessage = _ExceptionMessage & "Cannot Create/Append Log Files in C:\ProgramData\"
                Else
                    _ExceptionMessage = _ExceptionMessage & "Cannot Write to Error Log" & vbCrLf
                End If
                ErrorMessage.UpdateErrors()
                _ErrorLogError = True
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs every step synchronously on the UI thread. A failing step records itself and returns,
    ''' so the later steps still run and the outcome is judged only at the end.
    ''' </summary>
    Public Sub Install()
        'Begin Installs
        _InstallStarted = True
        Uninst.Close()
        MainInfoTB.Text = "Unpacking Files for Installation"
        MainInfo.Update()
        StatusLabel.Text = "Unpacking Files"
        StatusLabel.Update()
        ' UnPack must come first, because every installer below reads from C:\Quarevo.
        UnPack()
        MainInfoTB.Text = "Installing Quarevo Components. Please Wait..."
        MainInfo.Update()
        ' AdminNoScanner skips the driver installer and the .ini copy, although UnPack has still
        ' written the driver installer to the staging folder.
        If _ScannerType <> "AdminNoScanner" Then
            'Call Rangerr Installation Function
            UpdateProgressBar(15)
            StatusLabel.Text = "Installing Ranger Driver"
            StatusLabel.Update()
            RangerInstall()
            'Call Ranger File Function
            UpdateProgressBar(40)
            StatusLabel.Text = "Copying Scanner Setting Files"
            StatusLabel.Update()
            RangerFiles()
        End If
        'Call Alternatiff Function
        UpdateProgressBar(50)
        StatusLabel.Text = "Installing Internet Explorer Alternatiff Add-on"
        StatusLabel.Update()
        ATiff()
        MainInfoTB.Text = "Installing Quarevo Components. Please Wait..." & vbCrLf & "Please Allow Blocked Content to View the Image and Close Internet Explorer"
        MainInfo.Update()
        'Call Ziptrace Function
        StatusLabel.Text = "Installing ZipTrace Log Utility and Add-on"
        StatusLabel.Update()
        ZipTrc()
        'Create the Desktop Links for All Users
        UpdateProgressBar(85)
        StatusLabel.Text = "Creating Desktop Links for All Users"
        StatusLabel.Update()
        MainLink()
        SupportPortal()
        'Call Trusted Sites Functions
        StatusLabel.Text = "Adding Quarevo Addresses to Trusted Sites"
        StatusLabel.Update()
        TrustedSites()
        'Call ActiveX and System Configuration Changes
        StatusLabel.Text = "Making Trusted Sites ActiveX Setting Changes"
        StatusLabel.Update()
        ActiveX()
        StatusLabel.Text = "Making System Configuration Changes"
        StatusLabel.Update()
        SystemConfig()
        'Call CleanUp Function
        MainInfoTB.Text = "Finishing Installation"
        MainInfo.Update()
        StatusLabel.Text = "Finishing Installation"
        StatusLabel.Update()
        UpdateProgressBar(95)
        ' CleanUp empties C:\Quarevo, so it must stay after every step that runs a file from
        ' there.
        CleanUp()
        ' Set directly to 100 rather than through UpdateProgressBar, which would animate the last
        ' five units.
        ProgressBar1.Value = 100
        ProgressBar1.Update()
        InstallButton.Text = "Complete"
        InstallButton.Update()
        ' Any text appended by any step, including a CleanUp failure, switches the result to the
        ' exception branch.
        If _ExceptionMessage = "" Then
            MainInfoTB.Text = "Installation Complete" & vbCrLf & "Please Restart the Computer"
            MainInfo.Update()
            StatusLabel.Text = "Installation Complete"
            StatusLabel.Update()
            _AddToLog("Installation Complete")
            ' The probe after the final entry sends a failed install-log write to the error log
            ' before Restart is shown.
            _AddToLog("CHECK")
        Else
            MainInfoTB.Text = "Installation Complete with Exceptions" & vbCrLf & "Please confirm you are logged in as an Admin and retry the installation."
            MainInfo.Update()
            StatusLabel.Text = "Installation Complete with Exceptions. See Error Log for Details"
            StatusLabel.Update()
            _AddToLog("Installation Complete - See Error Log for Exceptions")
            _AddToLog("CHECK")
            ' The whole accumulated text goes into the error log as one entry, after the install
            ' log entries have been written.
            _AddToErrorLog("Exception Log: " & vbCrLf & vbCrLf & _ExceptionMessage)
        End If
        Restart()
    End Sub
    ''' <summary>
    ''' Launches the installer with /S and waits for it. The exit code is not read, so any exit is
    ''' logged as complete; only a missing file or a launch exception is recorded as a failure.
    ''' </summary>
    Public Sub RangerInstall()
        'Install Ranger Driver
        Try
            If File.Exists(_Installer) Then
                Dim RangerINST As New Process
                With RangerINST
                    .StartInfo.FileName = _Installer
                    .StartInfo.Arguments = "/S"
                    .StartInfo.UseShellExecute = False
                    .StartInfo.RedirectStandardInput = False
                    .StartInfo.RedirectStandardOutput = False
                    .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    .StartInfo.CreateNoWindow = True
                    .Start()
                    .WaitForExit()
                End With
                _AddToLog("Ranger Driver Installation Complete")
            Else
                _ExceptionMessage = _ExceptionMessage & "Ranger Driver Installation did NOT Complete!" & vbCrLf & "File Did Not Exist" & vbCrLf & vbCrLf
                ErrorMessage.UpdateErrors()
                _AddToLog("Ranger Driver Installation did NOT Complete - File Did Not Exist")
            End If
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "Ranger Driver Installation did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Ranger Driver Installation did NOT Complete - Exception")
        End Try
    End Sub
    Public Sub RangerFiles()
        'Copy Files to Correct Ranger Directory
        'Copy CR135-CR190 Ranger Settings to Ranger Directory
        Try
            ' Overwritten in every matching branch and never read afterward.
            Dim DestinationFile As String = "null"
            If _ScannerType = "CR135-CR190" Then
                ' File.Copy with overwrite True replaces an existing file but does not create
                ' folders, so a missing plug-in folder throws and lands in the catch.
                DestinationFile = "C:\ProgramData\Silver Bullet Technology\Ranger\Scanner Plug-ins\Canon-CR135iCR190i\Canon-CR135iCR190i.ini"
                File.Copy("C:\Quarevo\Canon-CR135iCR190i.ini", DestinationFile, True)
            End If
            'Copy CX30 Ranger Settings to Ranger Directory
            If _ScannerType = "CX30" Then
                DestinationFile = "C:\ProgramData\Silver Bullet Technology\Ranger\Scanner Plug-ins\DigitalCheck-TSSeries\DigitalCheck-TSSeries.ini"
                File.Copy("C:\Quarevo\DigitalCheck-TSSeries.ini", DestinationFile, True)
            End If
            'Copy Panini Ranger Settings to Ranger Directory
            If _ScannerType = "Panini" Then
                DestinationFile = "C:\ProgramData\Silver Bullet Technology\Ranger\Scanner Plug-ins\Panini-VisionAPI\Panini-VisionAPI.ini"
                File.Copy("C:\Quarevo\Panini-VisionAPI.ini", DestinationFile, True)
            End If
            'Copy Elite Ranger Settings to Ranger Directory
            If _ScannerType = "Elite" Then
                ' If the first copy throws, the second copy is skipped.
                DestinationFile = "C:\ProgramData\Silver Bullet Technology\Ranger\Scanner Plug-ins\Burroughs-SmartPVA\Burroughs-SmartPVA.ini"
                File.Copy("C:\Quarevo\Burroughs-SmartPVA.ini", DestinationFile, True)
                DestinationFile = "C:\ProgramData\Silver Bullet Technology\Ranger\Scanner Plug-ins\Burroughs-SmartPVA\GenericOptions.ini"
                File.Copy("C:\Quarevo\GenericOptions.ini", DestinationFile, True)
            End If
            ' SmartSource copies only the generic options file, into the same folder the Elite
            ' branch uses.
            If _ScannerType = "SmartSource" Then
                DestinationFile = "C:\ProgramData\Silver Bullet Technology\Ranger\Scanner Plug-ins\Burroughs-SmartPVA\GenericOptions.ini"
                File.Copy("C:\Quarevo\GenericOptions.ini", DestinationFile, True)
            End If
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "Ranger File Copy did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Ranger File Copy did NOT Complete - Exception")
        End Try
    End Sub
    Public Sub ATiff()
        ' Assigned below from the OS bitness; it always ends with a backslash so file names can be
        ' appended to it.
        Dim _pathx86 As String = Nothing
        ' The current user's roaming AppData folder, used only to build the path of the test page
        ' opened at the end.
        Dim _path As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim _pathAT As String = _path & "\Quarevo\Alternatiff\"
        Try
            'Install Alternatiff
            File.WriteAllBytes("C:\Quarevo\" & "Alternatiff.msi", My.Resources.Alternatiff)
            ' These packages are written after UnPack into C:\Quarevo, so CleanUp removes them
            ' with the rest of that folder.
            File.WriteAllBytes("C:\Quarevo\" & "Alternatiff_Setup_NSI.msi", My.Resources.Alternatiff_Setup_NSI)
            Dim ATINST As New Process
            With ATINST
                .StartInfo.FileName = "msiexec"
                ' msiexec is waited on, but its exit code is not read, so a failed package install
                ' does not throw here.
                .StartInfo.Arguments = "/i C:\Quarevo\Alternatiff.msi /quiet"
                .Start()
                .WaitForExit()
            End With

            Dim ATOCX As New Process
            With ATOCX
                .StartInfo.FileName = "msiexec"
                .StartInfo.Arguments = "/i C:\Quarevo\Alternatiff_Setup_NSI.msi /quiet"
                .Start()
                .WaitForExit()
            End With
            'Determine if 64bit and set x86 destination patch
            If _Is64BitOperatingSystem() Then _pathx86 = "C:\Program Files (x86)\Carreker\Alternatiff\"
            If Not _Is64BitOperatingSystem() Then _pathx86 = "C:\Program Files\Carreker\Alternatiff\"

            'Create Directory if it doesn't exist
            If Not Directory.Exists(_pathx86) Then Directory.CreateDirectory(_pathx86)
            'Generate the .tif file that is required for scanner functionality in Quarevo products
            Using blank As Image = My.Resources.Front
                ' Using disposes the image once it has been saved as TIFF into the destination
                ' folder.
                blank.Save(_pathx86 & "Front.tif", System.Drawing.Imaging.ImageFormat.Tiff)
            End Using
            'Create .inf file that sets the register values
            File.WriteAllText(_pathx86 & "alttiff.inf", My.Resources.alttiff)
            'Extract alttiff.ocx from resources for installation
            File.WriteAllBytes(_pathx86 & "alttiff.ocx", My.Resources.alttiff1)
            'Extract alttifflicense.dat from resources
            File.WriteAllBytes(_pathx86 & "alttifflicense.dat", My.Resources.alttifflicense)
            'Register ocx file
            Shell(("regsvr32.exe /s " & """" & _pathx86 & "alttiff.ocx"""), AppWinStyle.NormalFocus)

            'Run the image copy utility
            If IO.File.Exists("C:\Quarevo\ImageCopy.exe") Then
                ' Shell above returns without waiting for regsvr32, and this process is not waited
                ' on either; the fixed five-second sleep is the only delay. If ImageCopy.exe is
                ' still running when CleanUp deletes the staging folder's files, that delete fails
                ' and CleanUp's retry path applies.
                Dim CopyInstaller As New Process
                With CopyInstaller
                    .StartInfo.FileName = "C:\Quarevo\ImageCopy.exe"
                    .StartInfo.Arguments = "/S"
                    .StartInfo.UseShellExecute = False
                    .StartInfo.RedirectStandardInput = False
                    .StartInfo.RedirectStandardOutput = False
                    .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    .StartInfo.CreateNoWindow = True
                    .Start()
                    Thread.Sleep(5000)
                End With
            End If

            ' Install replaces the whole text right after this method returns, so this line is
            ' visible only while the browser is open.
            MainInfoTB.Text = MainInfoTB.Text & vbCrLf & "Please Allow Blocked Content to View the Image and Close Internet Explorer"
            MainInfo.Update()

            'Launch IE to show the image to ensure its working properly
            If _Is64BitOperatingSystem() Then Process.Start("C:\Program Files (x86)\Internet Explorer\iexplore.exe", _path & "\Quarevo\Alternatiff\InstallTiffViewer.html").WaitForExit()
            ' WaitForExit blocks the whole install until the user closes the browser window opened
            ' on the test page.
            If Not _Is64BitOperatingSystem() Then Process.Start("C:\Program Files\Internet Explorer\iexplore.exe", _path & "\Quarevo\Alternatiff\InstallTiffViewer.html").WaitForExit()

            _AddToLog("Alternatiff Installation Complete")
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "Alternatiff was NOT Installed!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Alternatiff was NOT Installed - Exception")
            _ExceptionMessage = _ExceptionMessage & "Alternatiff Installation did NOT Complete!" & vbCrLf & "File Did Not Exist" & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Alternatiff Installation did NOT Complete - File Did Not Exist")
        End Try
    End Sub
    Public Sub ZipTrc()
        'Installs Ziptrace, Sets HKLM Keys, and then Deletes the installer from C:\Quarevo\
        Try
            If File.Exists("C:\Quarevo\SetupZiptrc.exe") Then
                ' An existing install folder matching the OS bitness is deleted recursively before
                ' setup runs. A file in use there makes Delete throw, so setup is skipped and the
                ' catch records it.
                If _Is64BitOperatingSystem() Then
                    If Directory.Exists("C:\Program Files (x86)\Carreker\ZipTrc") Then
                        Directory.Delete("C:\Program Files (x86)\Carreker\ZipTrc", True)
                    End If
                End If
                If Not _Is64BitOperatingSystem() Then
                    If Directory.Exists("C:\Program Files\Carreker\ZipTrc") Then
                        Directory.Delete("C:\Program Files\Carreker\ZipTrc", True)
                    End If
                End If
                Dim ZTRC As New Process
                With ZTRC
                    .StartInfo.FileName = "C:\Quarevo\SetupZiptrc.exe"
                    .StartInfo.Arguments = "/S"
                    .StartInfo.UseShellExecute = False
                    .StartInfo.RedirectStandardInput = False
                    .StartInfo.RedirectStandardOutput = False
                    .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    .StartInfo.CreateNoWindow = True
                    .Start()
                    ' Waited on like the driver installer, with the exit code likewise not read.
                    .WaitForExit()
                End With
                _AddToLog("ZipTrace Installation Complete")
            Else
                _ExceptionMessage = _ExceptionMessage & "ZipTrace Installation did NOT Complete!" & vbCrLf & "File Did Not Exist" & vbCrLf & vbCrLf
                ErrorMessage.UpdateErrors()
                _AddToLog("ZipTrace Installation did NOT Complete - File Did Not Exist")
            End If
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "ZipTrace was NOT Installed!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("ZipTrace was NOT Installed - Exception")
        End Try
    End Sub
    Public Sub MainLink()
        Try
            ' A missing file does nothing here: no log line and no exception text, unlike
            ' RangerInstall and ZipTrc. A successful run is not logged either.
            If IO.File.Exists("C:\Quarevo\Quarevo_WebCaptureLink_SCO1.exe") Then
                Dim WELinkINST As New Process
                With WELinkINST
                    .StartInfo.FileName = "C:\Quarevo\Quarevo_WebCaptureLink_SCO1.exe"
                    .StartInfo.Arguments = "/S"
                    .StartInfo.UseShellExecute = False
                    .StartInfo.RedirectStandardInput = False
                    .StartInfo.RedirectStandardOutput = False
                    .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    .StartInfo.CreateNoWindow = True
                    .Start()
                    .WaitForExit()
                End With
            End If
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "WebCapture Link did NOT Create!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("WebCapture Link did NOT Create - Exception")
        End Try
    End Sub
    Public Sub SupportPortal()
        Try
            ' No existence check, so a missing file makes Start throw and the catch records it.
            ' Success writes no log line.
            Dim SPLInst As New Process
            With SPLInst
                .StartInfo.FileName = "C:\Quarevo\Quarevo_SupportPortal.exe"
                .StartInfo.Arguments = "/S"
                .StartInfo.UseShellExecute = False
                .StartInfo.RedirectStandardInput = False
                .StartInfo.RedirectStandardOutput = False
                .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                .StartInfo.CreateNoWindow = True
                .Start()
                .WaitForExit()
            End With
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "Quarevo Support Link did NOT Create!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Quarevo Support Link did NOT Create - Exception")
        End Try
    End Sub
    ''' <summary>
    ''' Writes under HKEY_CURRENT_USER, so the values land in the hive of the account the process
    ''' runs under.
    ''' </summary>
    Public Sub TrustedSites()
        'Set Trusted Sites Registry Keys and Values

        Try
            ' CreateSubKey opens the key if it already exists, so a repeated run does not fail
            ' here.
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\webcapture.example")
            ' With RegistryValueKind.DWord the string "00000002" is converted to the integer 2
            ' before it is stored.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Domains\webcapture.example", "*", "00000002", RegistryValueKind.DWord)
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Ranges\Range99")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Ranges\Range99", "*", "00000002", RegistryValueKind.DWord)
            ' No kind is given, so this value is stored as a string.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\ZoneMap\Ranges\Range99", ":Range", "10.206.*.*")
            My.Computer.Registry.CurrentUser.CreateSubKey("Software\Policies\Microsoft\Internet Explorer\BrowserEmulation\PolicyList")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Policies\Microsoft\Internet Explorer\BrowserEmulation\PolicyList", "webcapture.example", "webcapture.example")
            _AddToLog("Trusted Sites Complete")
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "Trusted Sites did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("Trusted Sites did NOT Complete - Exception")
        End Try
    End Sub
    Public Sub ActiveX()
        'Set ActiveX Filtering, Control and Scripting on Secure Sites to Enable. Disabel SSL Caching and Set TLS to 1.2
        Try
            '2702-E Control Active Scripting
            Try
                ' Only this write has its own try, so its failure is logged and the method
                ' continues. A failure in any later write skips the remaining writes and goes to
                ' the outer catch.
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "2702", "00000003", RegistryValueKind.DWord)
            Catch ex As Exception
                _AddToLog("Could Not Set ActiveX Filtering To Disable")
            End Try
            '1001-E Download Signed
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1001", "00000000", RegistryValueKind.DWord)

            '1004-E Download Unsigned
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1004", "00000001", RegistryValueKind.DWord)

            '1200-E Run ActiveX
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1200", "00000000", RegistryValueKind.DWord)

            '1201-E Script ActiveX
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1201", "00000000", RegistryValueKind.DWord)

            '1208-E Control Initialize Scripting
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1208", "00000000", RegistryValueKind.DWord)

            '1209-E Cross-domain
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1209", "00000001", RegistryValueKind.DWord)

            '1405-E Active Scripting
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1405", "00000000", RegistryValueKind.DWord)

            '1809-E Drag and Drop
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "1809", "00000003", RegistryValueKind.DWord)

            '2000-E Binary/Script
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "2000", "00000000", RegistryValueKind.DWord)

            '2201-E Access Data Sources Across
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", "2201", "00000000", RegistryValueKind.DWord)

            'Disable SSL Caching
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\", "DisableCachingOfSSLPages", "00000001", RegistryValueKind.DWord)

            'Setting TLS to 1.2
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Internet Settings\", "SecureProtocols", &H800, RegistryValueKind.DWord)
            ' Reached only when every write after the first succeeded. The SecureProtocols write
            ' passes the integer &H800, 2048, directly instead of a string like the others.
            _AddToLog("ActiveX Settings Complete")
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "ActiveX Setting Changes did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("ActiveX Setting Changes did NOT Complete - Exception")
        End Try
    End Sub
    ''' <summary>
    ''' These keys are under HKEY_LOCAL_MACHINE, which a process without administrator rights cannot
    ''' write. The first write then throws, and none of the three values is set.
    ''' </summary>
    Public Sub SystemConfig()
        'Disables USB Suspend, and Sets COM Access Check to Off. Just to make sure the install works. 
        Try
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\USB\", "DisableSelectiveSuspend", "00000001", RegistryValueKind.DWord)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Ole", "LegacyAuthenticationLevel", "00000002", RegistryValueKind.DWord)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Ole", "LegacyImpersonationLevel", "00000002", RegistryValueKind.DWord)
            _AddToLog("System Config Changes Complete")
        Catch ex As Exception
            _ExceptionMessage = _ExceptionMessage & "System Config Changes did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            ErrorMessage.UpdateErrors()
            _AddToLog("System Config Changes did NOT Complete - Exception")
        End Try
    End Sub
    Public Sub CleanUp()
        'Delete Files in C:\Quarevo that are not named "FennoRix"
        Dim FileName As String = ""
        Dim FileLocation As String
        Try
            ' GetFiles lists only the top-level files, so it also catches the two packages ATiff
            ' wrote after UnPack.
            For Each FileLocation In Directory.GetFiles("C:\Quarevo\")
                FileName = Path.GetFileName(FileLocation)
                ' Only the file named after the application title plus ".exe" is kept, compared
                ' case-sensitively. Subfolders of C:\Quarevo are not touched.
                If FileName <> My.Application.Info.Title & ".exe" Then
                    File.Delete(FileLocation)
                End If
            Next
            _AddToLog("CleanUp Complete")
        Catch ex As Exception
            ' Trace from a count of 0: the first failure retries with the count at 1, the second
            ' retries with it at 2, and the third records the failure. That makes three attempts
            ' in all, with five-second pauses between them.
            If _CleanUpCount < 2 Then
                _AddToLog("Failed to CleanUp - Trying Again")
                _CleanUpCount = _CleanUpCount + 1
                Thread.Sleep(5000)
                ' The retry lists the folder again, so files deleted before the failure are not
                ' looked for again.
                CleanUp()
            Else
                _AddToLog("CleanUp Failed")
                ' Unlike the other steps, this path only appends to _ExceptionMessage and does not
                ' call ErrorMessage.UpdateErrors.
                _ExceptionMessage = _ExceptionMessage & "CleanUp did NOT Complete!" & vbCrLf & ex.ToString & vbCrLf & vbCrLf
            End If
        End Try
    End Sub
    Public Sub Restart()
        ' Show does not block, so Install returns as soon as the form is displayed.
        ReSt.Show()
    End Sub

    'Ranger Removal 

    Public Sub Uninstall()
        ' The folder is looked up under Program Files (x86) on 64-bit Windows and under Program
        ' Files otherwise, using the same bitness check as ATiff.
        Dim RangerDir As String = ""
        If _Is64BitOperatingSystem() Then RangerDir = "C:\Program Files (x86)\Silver Bullet Technology"
        If Not _Is64BitOperatingSystem() Then RangerDir = "C:\Program Files\Silver Bullet Technology"
        ' When the folder exists, this method shows the RangerUninstall form on top and returns
        ' without calling Install; only a missing folder goes straight to Install.
        If My.Computer.FileSystem.DirectoryExists(RangerDir) Then
            _AddToLog("Found Ranger Folder - " & RangerDir)
            RangerUninstall.Show()
            RangerUninstall.TopMost = True
        Else
            Install()
        End If
    End Sub

    Private Sub InstallButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallButton.Click
        'Begin the insallation.
        If _InstallStarted Then
            ' A click after Install has started, whether the install is finished or still showing
            ' a dialog, closes the main form.
            Me.Close()
        Else
            MainInfoTB.Text = "Beginning Installation"
            MainInfo.Update()
            InstallButton.Text = "Installing..."
            InstallButton.Update()
            ProgressBar1.Value = 0
            ProgressBar1.Update()
            ' Moves the bar to 10 before any step runs, so Install's first target of 15 continues
            ' from there.
            UpdateProgressBar(10)
            ' The first CHECK call writes the log header with the OS and role lines; if the log
            ' folder cannot be written, the failure is reported before any install step starts.
            _AddToLog("CHECK")
            ' AdminNoScanner skips the existing-folder check in Uninstall and installs at once.
            If _ScannerType = "AdminNoScanner" Then
                Install()
            Else
                Uninstall()
            End If
        End If
    End Sub

    Private Sub ExtButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtButton.Click
        'Close the program
        Me.Close()
    End Sub

    Private Sub InstallInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallInformationToolStripMenuItem.Click
        InstallInfo.Show()
    End Sub
End Class
