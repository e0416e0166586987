' Handles a yes/no prompt about removing previously installed scanner drivers before an install.
' On Yes with administrator rights, it logs, updates MainForm's status label, stops one logging
' process, sets the shared install-folder path by OS bitness, then calls the UninstScripts routine
' matched by MainForm._ScannerType. Without admin rights, or after any exception, it calls
' MainForm.Install; No goes straight to Install.
Imports Microsoft.VisualBasic.ApplicationServices

Public Class Uninst
    ''' <summary>
    ''' Stays Nothing until Yes is clicked with admin rights; it is set before the scanner-specific
    ''' routine is called.
    ''' </summary>
    Public Shared _RangerLocal As String = Nothing
    Private Sub YesButton_Click(sender As Object, e As EventArgs) Handles YesButton.Click
        Try
            If My.User.IsInRole(BuiltInRole.Administrator) Then
                MainForm._AddToLog("Starting uninstallation")
                MainForm.StatusLabel.Text = "Currently removing drivers, please wait..."
                ' Forces an immediate repaint, because the removal work that follows runs on the
                ' UI thread and would otherwise delay the redraw.
                MainForm.StatusLabel.Update()
                'hide form so user cannot click X once uninstalling starts
                If MainForm._ScannerType = "CX30" Or MainForm._ScannerType = "TSSeries" Or MainForm._ScannerType = "Edge" Then
                    Me.Hide()
                End If
                'kill sbtlogserviceswindows
                For Each P As Process In Process.GetProcesses
                    With P
                        ' ProcessName has no ".exe" suffix, and this comparison is exact and
                        ' case-sensitive.
                        If .ProcessName = "SBTLogServiceWindows" Then
                            P.Kill()
                        End If
                    End With
                Next
                'if system architecture is 64 bit, assign local to Program Files x86
                If MainForm._Is64BitOperatingSystem Then
                    _RangerLocal = "C:\Program Files (x86)\Silver Bullet Technology\"
                End If
                'if system architecture is 32 bit, assign local to Program Files
                If Not MainForm._Is64BitOperatingSystem Then
                    _RangerLocal = "C:\Program Files\Silver Bullet Technology\"
                End If
                ' The type strings are compared exactly, and each value matches at most one
                ' branch, so an unrecognised type runs nothing.
                If MainForm._ScannerType = "SmartSource" Or MainForm._ScannerType = "Elite" Then UninstScripts._PVA()
                If MainForm._ScannerType = "CR25-CR55" Then UninstScripts._CR2555()
                If MainForm._ScannerType = "CR50-CR80" Then UninstScripts._CR5080()
                If MainForm._ScannerType = "CX30" Or MainForm._ScannerType = "TSSeries" Then UninstScripts._TSCX30()
                If MainForm._ScannerType = "CR135-CR190" Then UninstScripts._CR190()
                If MainForm._ScannerType = "CR180" Then UninstScripts._CR180()
                If MainForm._ScannerType = "CaptureOne" Then UninstScripts._Epson()
                ' Panini is the only type that runs two routines, _Panini and then Other.
                If MainForm._ScannerType = "Panini" Then UninstScripts._Panini() : UninstScripts.Other()
                If MainForm._ScannerType = "RDM" Then UninstScripts._RDM()
                If MainForm._ScannerType = "Edge" Then UninstScripts._Edge()
                If MainForm._ScannerType = "MicroEX" Then UninstScripts._Micro()
                If MainForm._ScannerType = "iFX" Then UninstScripts._iFX()
                ' Other skips removal and goes straight to the install.
                If MainForm._ScannerType = "Other" Then MainForm.Install()
            Else
                MainForm._AddToErrorLog("Does not have admin level rights to uninstall applications")
                MessageBox.Show("You are not able to uninstall previously installed drivers due to lack of Administravive rights." _
                  & " By clicking OK the application will now attempt to continue with the installation.")
                MainForm.Install()
            End If
        Catch ex As Exception
            ' Any failure is recorded and shown, then the install goes ahead without the removal.
            MainForm._ExceptionMessage = MainForm._ExceptionMessage & "Uninstall Encountered an Error!" & vbNewLine & ex.ToString & vbNewLine & vbNewLine
            ErrorMessage.UpdateErrors()
            MainForm.Install()
        End Try
    End Sub
    ''' <summary>
    ''' Declining skips all removal and installs directly.
    ''' </summary>
    Private Sub NoButton_Click(sender As Object, e As EventArgs) Handles NoButton.Click
        MainForm.Install()
    End Sub
End Class
