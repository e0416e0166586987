''' <summary>
''' Runs an optional driver cleanup before the main form's install step. The Yes handler checks for
''' the Administrator role and stops two named processes. It then stores the program-files root in
''' the shared _ProgramFiles field, asks about each vendor folder it finds and removes a fixed set
''' of folders without asking. Both cleanup routines build paths from that field, so it must be set
''' before they run. Each branch of both button handlers, including the error paths, ends by calling
''' MainForm.Install, so the install attempt follows whatever the user chose.
''' </summary>
Public Class RangerUninstall

    ''' <summary>
    ''' Holds a root path ending in a backslash, or the empty string until YesButton_Click assigns
    ''' it.
    ''' </summary>
    Public Shared _ProgramFiles As String = ""

    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        ' The status label on the main form reports progress from here on.
        Me.Hide()

        Try
            ' Only administrators get the cleanup. Anyone else sees a notice, is written to both
            ' logs and goes straight on to the install.
            If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
                MainForm._AddToLog("Attempting Uninstall as Admin")
                MainForm.StatusLabel.Text = "Uninstalling Ranger Drivers. Please Wait..."
                ' Update repaints the label at once, because the work below runs on the UI thread
                ' and nothing else would redraw it until the handler returns.
                MainForm.StatusLabel.Update()

                ' Each match is killed and followed by a 5 second pause, so one instance of each
                ' name costs 10 seconds. Kill does not wait for the process to exit, and the pause
                ' gives it time before its folders are deleted below.
                For Each _Process As Process In Process.GetProcesses
                    If _Process.ProcessName = "SBTLogServiceWindows" Then
                        _Process.Kill()
                        Threading.Thread.Sleep(5000)
                    End If
                    If _Process.ProcessName = "SBTLogService" Then
                        _Process.Kill()
                        Threading.Thread.Sleep(5000)
                    End If
                Next

                ' Two separate Boolean tests, of which exactly one matches. On a 64-bit system
                ' "EPSON\" becomes "C:\Program Files (x86)\EPSON\".
                If MainForm._Is64BitOperatingSystem = True Then
                    _ProgramFiles = "C:\Program Files (x86)\"
                End If
                If MainForm._Is64BitOperatingSystem = False Then
                    _ProgramFiles = "C:\Program Files\"
                End If

                ' Prompted vendor folders are handled first, then the unprompted removals, then
                ' the log entry and the install.
                CheckForScannerFolders()
                DeleteSBTFolders()
                MainForm._AddToLog("Uninstall Complete")
                MainForm.Install()
            Else
                MessageBox.Show("You Do Not Have Admin Rights to Attempt an Uninstall. Please Click OK to Continue With The Install Attempt.")
                MainForm._AddToLog("Uninstall Did Not Have Admin Rights to Attempt Uninstall")
                MainForm._AddToErrorLog("User Does Not Have Admin Rights to Attempt Uninstall")
                MainForm.Install()
            End If
        Catch Ex As Exception
            ' Appends the exception text, followed by a blank line, to the main form's accumulated
            ' message and refreshes the error view. The install is still attempted.
            MainForm._ExceptionMessage = MainForm._ExceptionMessage & "Uninstall Encountered an Error!" & vbNewLine & Ex.ToString & vbNewLine & vbNewLine
            ErrorMessage.UpdateErrors()
            MainForm._AddToLog("Uninstall Encountered an Error - Exception")
            MainForm.Install()
        End Try
    End Sub

    ''' <summary>
    ''' Checks a fixed list of folders and prompts once for each one that exists. Some paths use
    ''' _ProgramFiles, others a fixed root. The delete and attribute routines catch their own
    ''' errors, so one failed folder does not skip the later checks.
    ''' </summary>
    Private Sub CheckForScannerFolders()
        Try
            If My.Computer.FileSystem.DirectoryExists("C:\ProgramData\Canon Electronics\") Then
                DeleteScannerFolder_Request("C:\ProgramData\Canon Electronics\")
            End If
            If My.Computer.FileSystem.DirectoryExists(_ProgramFiles & "Canon Electronics\") Then
                DeleteScannerFolder_Request(_ProgramFiles & "Canon Electronics\")
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\Program Files\TellerScan") Then
                DeleteScannerFolder_Request("C:\Program Files\TellerScan")
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\ProgramData\EPSON\") Then
                DeleteScannerFolder_Request("C:\ProgramData\EPSON\")
            End If
            If My.Computer.FileSystem.DirectoryExists(_ProgramFiles & "EPSON\") Then
                ' Clears the read-only flag on one known file first, so that the recursive delete
                ' below is not stopped by it.
                Epson_VersionInfoDLL_ErrorFix(_ProgramFiles)
                DeleteScannerFolder_Request(_ProgramFiles & "EPSON\")
            End If
            If My.Computer.FileSystem.DirectoryExists(_ProgramFiles & "Panini\") Then
                DeleteScannerFolder_Request(_ProgramFiles & "Panini\")
            End If
            If My.Computer.FileSystem.DirectoryExists(_ProgramFiles & "RDM Corporation\") Then
                DeleteScannerFolder_Request(_ProgramFiles & "RDM Corporation\")
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\SmartSource") Then
                DeleteScannerFolder_Request("C:\SmartSource")
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\SmartSource Edge\") Then
                DeleteScannerFolder_Request("C:\SmartSource Edge\")
            End If

            If My.Computer.FileSystem.DirectoryExists("C:\Program Files\Unisys") Then
                DeleteScannerFolder_Request("C:\Program Files\Unisys")
            End If
        Catch Ex As Exception
            MainForm._ExceptionMessage = MainForm._ExceptionMessage & "Scanner Specific Folder Deletes Encountered an Error!" & vbNewLine & Ex.ToString & vbNewLine & vbNewLine
            ErrorMessage.UpdateErrors()
            MainForm._AddToLog("Scanner Specific Folder Deletes Encountered an Error - Exception")
        End Try
    End Sub

    ''' <summary>
    ''' Only a Yes answer deletes the folder, with all its contents. A failure goes only to the
    ''' plain log, not to the error view, and does not reach the caller.
    ''' </summary>
    Private Sub DeleteScannerFolder_Request(Folder As String)
        Try
            Dim _DialogBoxResult As DialogResult
            _DialogBoxResult = MessageBox.Show("Found " & Folder & vbNewLine & "Would You Like to Remove This Folder?", "Remove Folder?", MessageBoxButtons.YesNo)
            If _DialogBoxResult = Windows.Forms.DialogResult.Yes Then
                My.Computer.FileSystem.DeleteDirectory(Folder, FileIO.DeleteDirectoryOption.DeleteAllContents)
                MainForm._AddToLog("Removed Folder - " & Folder)
            End If


        Catch Ex As Exception
            MainForm._AddToLog("Error Removing Folder - " & Folder)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes up to three folders with no prompt. The first failure skips any folders still
    ''' remaining.
    ''' </summary>
    Private Sub DeleteSBTFolders()
        Try
            If My.Computer.FileSystem.DirectoryExists(_ProgramFiles & "Silver Bullet Technology\") Then
                My.Computer.FileSystem.DeleteDirectory(_ProgramFiles & "Silver Bullet Technology\", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            If My.Computer.FileSystem.DirectoryExists(_ProgramFiles & "Common Files\Silver Bullet Technology\") Then
                My.Computer.FileSystem.DeleteDirectory(_ProgramFiles & "Common Files\Silver Bullet Technology\", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            If My.Computer.FileSystem.DirectoryExists("C:\ProgramData\Silver Bullet Technology\") Then
                My.Computer.FileSystem.DeleteDirectory("C:\ProgramData\Silver Bullet Technology\", FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
        Catch Ex As Exception
            MainForm._ExceptionMessage = MainForm._ExceptionMessage & "SBT Folder Deletes Encountered an Error!" & vbNewLine & Ex.ToString & vbNewLine & vbNewLine
            ErrorMessage.UpdateErrors()
            MainForm._AddToLog("SBT Folder Deletes Encountered an Error - Exception")
        End Try
    End Sub

    ''' <summary>
    ''' This parameter hides the shared field of the same name, and the caller passes that field's
    ''' value.
    ''' </summary>
    Private Sub Epson_VersionInfoDLL_ErrorFix(_ProgramFiles As String)
        Try
            Dim _File As String
            _File = _ProgramFiles & "EPSON\BankDriver\TM-S1000\bin\VersionInfo.dll"
            If System.IO.File.Exists(_File) Then
                Dim fileInfoObj As System.IO.FileInfo = New System.IO.FileInfo(_File)
                ' The And Not clears only the ReadOnly bit, so ReadOnly plus Archive becomes
                ' Archive.
                fileInfoObj.Attributes = fileInfoObj.Attributes And Not System.IO.FileAttributes.ReadOnly
            End If
        Catch Ex As Exception
            MainForm._AddToLog("Epson Delete Error - VersionInfo.DLL - Exception")
        End Try
    End Sub

    ''' <summary>
    ''' Declining skips all of the cleanup and logs that choice before the install.
    ''' </summary>
    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        Me.Hide()
        MainForm._AddToLog("Uninstall Was Not Attempted")
        MainForm.Install()

    End Sub

End Class
