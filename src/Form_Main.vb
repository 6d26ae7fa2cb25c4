' A five-step wizard form that refuses to run without Administrators membership. It collects
' product choices, OS flags, log file paths and a target user name, validates them, and then hands
' the work to two background workers: one runs a system check and one sets permissions. Panel1
' through Panel5 are the steps, and each navigation handler sets all five Visible flags so only
' one panel shows. The handlers share state through the gv* variables: product flags, the
' selection counter, log paths, gvPermUserName and gvStatusText. The workers read those variables
' once a step commits them.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Principal
Imports Microsoft.Win32

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB's Or does not short-circuit, so IsInRole is evaluated even for an unauthenticated user.
    ''' Failing either test shows the fatal message and closes the form.
    ''' </summary>
    Private Sub Form_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ((My.User.IsAuthenticated = False) Or (My.User.IsInRole("Administrators") = False)) Then 'Determine if user has Admnin priviledges
            MessageBox.Show("Error: Insufficient User Rights" & vbCrLf & vbCrLf & _
                        "Description: This utility must be run with Local Administrative priviledges. It appears that the logged-in user does not have the necessary rights." & vbCrLf & vbCrLf & _
                        "Please verify user rights, log into Windows as an Administrative user, or run this utilty as a user with the necessary priviledges. If you are running an operating system which has UAC enabled, you may have to right-click on the utilty and choose the ""Run as Administrator"" option.", _
                        "PermFlash NTFS :: Fatal Error!", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If
        ' The wizard always opens on Panel1.
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    Private Sub Button_Cancel3_Click(sender As Object, e As EventArgs) Handles Button_Cancel3.Click
        QuitProgram()
    End Sub

    Private Sub Button_Previous3_Click(sender As Object, e As EventArgs) Handles Button_Previous3.Click
        Panel1.Visible = False
        Panel2.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    Private Sub Button_Cancel2_Click(sender As Object, e As EventArgs) Handles Button_Cancel2.Click
        QuitProgram()
    End Sub

    Private Sub Button_Previous2_Click(sender As Object, e As EventArgs) Handles Button_Previous2.Click
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    ''' <summary>
    ''' Moving to Panel3 also gates the options by product. The specific-user option is only offered
    ''' when FE, RE or TRE is selected. Otherwise it is unchecked and its name cleared, so
    ''' Button_Next3 cannot pick up a stale name into gvPermUserName.
    ''' </summary>
    Private Sub Button_Next2_Click(sender As Object, e As EventArgs) Handles Button_Next2.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
        Panel5.Visible = False
        If ((CheckBox_FE.Checked = True) Or (CheckBox_RE.Checked = True) Or (CheckBox_TRE.Checked = True)) Then
            CheckBox_PermUserName.Enabled = True
            LinkLabel_userPerms.Enabled = True
        Else
            CheckBox_PermUserName.Enabled = False
            CheckBox_PermUserName.Checked = False
            LinkLabel_userPerms.Enabled = False
            TextBox_PermUserName.Enabled = False
            TextBox_PermUserName.Text = ""
        End If
        ' The IIS detection override is only enabled when at least one of FAWeb, NC, eReq or REWeb
        ' is selected.
        If ((CheckBox_FAWeb.Checked = True) Or (CheckBox_NC.Checked = True) Or (CheckBox_eReq.Checked = True) Or (CheckBox_REWeb.Checked = True)) Then
            CheckBox_IISOverride.Enabled = True
            LinkLabel_IISDetection.Enabled = True
        Else
            CheckBox_IISOverride.Enabled = False
            LinkLabel_IISDetection.Enabled = False
        End If
        ' The tooltip texts are assigned on every visit to Panel3 from the shared gv strings.
        ToolTip_userPerms.SetToolTip(LinkLabel_userPerms, gvIISUserPermsToolTip)
        ToolTip_logErr.SetToolTip(LinkLabel_logErr, gvLogErrToolTip)
        ToolTip_IISDetection.SetToolTip(LinkLabel_IISDetection, gvIISDetectionToolTip)
        ' A default error-log path is filled in only while gvLog_ErrFile is empty, so a path
        ' chosen earlier survives going back and forth. For example, a UserProfile of
        ' "C:\Users\admin\" is trimmed to "C:\Users\admin", and "\Desktop\PermFlash NTFS
        ' ErrorLog.txt" is appended.
        If gvLog_ErrFile = "" Then
            gvLog_ErrFile = TrimTrailingBackslash(Environment.GetEnvironmentVariable("UserProfile")) & "\Desktop\PermFlash NTFS ErrorLog.txt"
            TextBox_LogErr.Text = gvLog_ErrFile
        End If

    End Sub

    Private Sub Button_Cancel1_Click(sender As Object, e As EventArgs) Handles Button_Cancel1.Click
        QuitProgram()
    End Sub

    Private Sub Button_Next1_Click(sender As Object, e As EventArgs) Handles Button_Next1.Click
        Panel1.Visible = False
        Panel2.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        ' The working directory is recorded when leaving Panel1, before any file dialog on Panel3
        ' has been shown.
        gvWorkingDir = Directory.GetCurrentDirectory()
    End Sub

    ''' <summary>
    ''' The dialog result is not checked. A FileName still equal to the bare default name counts as
    ''' no choice, so the text box and gvLog_AllFile keep their values. A path picked in the dialog
    ''' differs from that bare name and is taken.
    ''' </summary>
    Private Sub Button_LogAll_Click(sender As Object, e As EventArgs) Handles Button_LogAll.Click
        SaveFileDialog_LogAll.ShowDialog()
        If SaveFileDialog_LogAll.FileName <> "PermFlash NTFS ChangeLog.txt" Then
            TextBox_LogAll.Text = SaveFileDialog_LogAll.FileName
            gvLog_AllFile = SaveFileDialog_LogAll.FileName
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the change log: a FileName equal to the bare default name is ignored.
    ''' </summary>
    Private Sub Button_LogErr_Click(sender As Object, e As EventArgs) Handles Button_LogErr.Click
        SaveFileDialog_LogErr.ShowDialog()
        If SaveFileDialog_LogErr.FileName <> "PermFlash NTFS ErrorLog.txt" Then
            TextBox_LogErr.Text = SaveFileDialog_LogErr.FileName
            gvLog_ErrFile = SaveFileDialog_LogErr.FileName
        End If
    End Sub

    ''' <summary>
    ''' Unchecking hides the path controls and clears both the text and gvLog_AllFile, so no old
    ''' path is kept once change logging is off.
    ''' </summary>
    Private Sub CheckBox_LogAll_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_LogAll.CheckedChanged
        If CheckBox_LogAll.Checked = False Then
            TextBox_LogAll.Visible = False
            Button_LogAll.Visible = False
            TextBox_LogAll.Text = ""
            gvLog_All = False
            gvLog_AllFile = ""
        Else
            TextBox_LogAll.Visible = True
            Button_LogAll.Visible = True
            gvLog_All = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the change-log checkbox for the error log. Unchecking clears gvLog_ErrFile, which
    ''' lets Button_Next2 fill in the default path again on the next visit.
    ''' </summary>
    Private Sub CheckBox_LogErr_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_LogErr.CheckedChanged
        If CheckBox_LogErr.Checked = False Then
            TextBox_LogErr.Visible = False
            Button_LogErr.Visible = False
            TextBox_LogErr.Text = ""
            gvLog_Err = False
            gvLog_ErrFile = ""
        Else
            TextBox_LogErr.Visible = True
            Button_LogErr.Visible = True
            gvLog_Err = True
        End If
    End Sub

    ''' <summary>
    ''' Validates Panel3 in three steps: duplicate paths, then blank paths, then a missing user
    ''' name. The duplicate case needs both paths non-empty and the blank case needs one empty, so
    ''' at most one message is shown per click.
    ''' </summary>
    Private Sub Button_Next3_Click(sender As Object, e As EventArgs) Handles Button_Next3.Click
        Dim IsCriticalError As Boolean = False
        Dim BlankLogLocation As Boolean
        BlankLogLocation = False
        ' For example, both logs checked with both boxes holding "C:\log.txt" fails here. Both
        ' boxes empty does not, and is reported as a blank location below instead.
        If (((CheckBox_LogAll.Checked = True) And (CheckBox_LogErr.Checked = True)) AndAlso ((TextBox_LogAll.Text = TextBox_LogErr.Text) And (TextBox_LogAll.Text <> ""))) Then
            IsCriticalError = True
            MessageBox.Show("Error: Duplicate File Names Selected" & vbCrLf & vbCrLf &
                            "Description: The selected file names chosen for logging NTFS changes and errors are the same. These files cannot be the same files, as different information is logged to each." & vbCrLf & vbCrLf &
                            "Solution: Change the log file locations and/or file names, as necessary, to ensure that they are not the same.",
                            "PermFlash NTFS :: Error!",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' BlankLogLocation makes sure the blank-location message is shown once, even when both log
        ' paths are blank.
        If ((CheckBox_LogAll.Checked = True) AndAlso (TextBox_LogAll.Text = "")) Then
            IsCriticalError = True
            BlankLogLocation = True
        End If
        If ((CheckBox_LogErr.Checked = True) AndAlso (TextBox_LogErr.Text = "")) Then
            IsCriticalError = True
            BlankLogLocation = True
        End If
        If BlankLogLocation Then
            MessageBox.Show("Error: Blank Log Location" & vbCrLf & vbCrLf &
                            "Description: You have selected to log NTFS changes and/or errors to a file, but have not provided a location to save the file(s) to." & vbCrLf & vbCrLf &
                            "Solution: Either uncheck the log file option(s), or click the elipses (...) button to the right of the logging option and specify a file location and name." & vbCrLf & vbCrLf &
                            "Note: It is highly recommended that you log NTFS errors to a file, since that file can be used to verify that the permissions setting process was successfully completed.",
                            "PermFlash NTFS :: Error!",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' The user-name check runs only if the log checks passed, so a second message never stacks
        ' on the first.
        If ((IsCriticalError = False) AndAlso ((CheckBox_PermUserName.Checked = True) And (TextBox_PermUserName.Text = ""))) Then
            MessageBox.Show("Error: Unspecified user name" & vbCrLf & vbCrLf &
                            "Description: You have selected to set NTFS permissions for a specific user, but have not provided a name (domain\username)." & vbCrLf & vbCrLf &
                            "Solution: Either uncheck the set permissions for specific users checkbox, or enter a username in the textbox.",
                            "PermFlash NTFS :: Error!",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            IsCriticalError = True
        End If
        ' Only here are the text box paths committed to gvLog_AllFile and gvLog_ErrFile. The
        ' earlier dialogs and defaults only staged them.
        If IsCriticalError = False Then
            gvLog_AllFile = TextBox_LogAll.Text
            gvLog_ErrFile = TextBox_LogErr.Text
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = True
            Panel5.Visible = False
            Cursor.Current = Cursors.WaitCursor
            ' gvErrorsEncountered is reset before the system check, so each run starts clean.
            ' Previous and Next on Panel4 start disabled while the check runs.
            gvErrorsEncountered = False
            Button_Previous4.Visible = True
            Button_Previous4.Enabled = False
            Button_Next4.Visible = True
            Button_Next4.Enabled = False
            TextBox12.Visible = True
            TextBox_SysCheckDetails.Text = ""
            TextBox_SysCheckDetails.Visible = True
            StatusStripLabel1.Text = "Processing..."
            ToolStripProgressBar_CheckSys.Visible = True
            TextBox_SysCheckStatus.Text = "Retrieving program locations and system details... please wait."
            ' Without a specific user, permissions target "Builtin\Users".
            If ((CheckBox_PermUserName.Checked = True) And (TextBox_PermUserName.Text <> "")) Then
                gvPermUserName = TextBox_PermUserName.Text
            Else
                gvPermUserName = "Builtin\Users"
            End If
            ' Both flags must be set before RunWorkerAsync. CancelAsync in QuitProgram throws
            ' InvalidOperationException on a worker without cancellation support, and
            ' ReportProgress throws without progress support.
            BackgroundWorker_CheckSystem.WorkerReportsProgress = True
            BackgroundWorker_CheckSystem.WorkerSupportsCancellation = True
            BackgroundWorker_CheckSystem.RunWorkerAsync()
        End If
    End Sub

    Private Sub Button_Cancel4_Click(sender As Object, e As EventArgs) Handles Button_Cancel4.Click
        QuitProgram()
    End Sub

    ''' <summary>
    ''' Going back to Panel3 clears the check details, so a rerun from Button_Next3 starts with an
    ''' empty log view.
    ''' </summary>
    Private Sub Button_Previous4_Click(sender As Object, e As EventArgs) Handles Button_Previous4.Click
        Button_Next4.Enabled = False
        TextBox_SysCheckDetails.Visible = False
        StatusStripLabel1.Text = "Ready..."
        TextBox_SysCheckDetails.Text = ""
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub

    ''' <summary>
    ''' Each product checkbox stores its state in its gv flag and adjusts the shared selection
    ''' counter through CheckSelectedProducts.
    ''' </summary>
    Private Sub CheckBox_FE_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_FE.CheckedChanged
        gvProduct_FE = CheckSelectedProducts(CheckBox_FE)
    End Sub

    Private Sub CheckBox_RE_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_RE.CheckedChanged
        gvProduct_RE = CheckSelectedProducts(CheckBox_RE)
    End Sub

    Private Sub CheckBox_TRE_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_TRE.CheckedChanged
        gvProduct_TRE = CheckSelectedProducts(CheckBox_TRE)
    End Sub

    Private Sub CheckBox_FAWeb_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_FAWeb.CheckedChanged
        gvProduct_FAWeb = CheckSelectedProducts(CheckBox_FAWeb)
    End Sub

    Private Sub CheckBox_NC_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_NC.CheckedChanged
        gvProduct_NC = CheckSelectedProducts(CheckBox_NC)
    End Sub

    Private Sub CheckBox_eReq_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_eReq.CheckedChanged
        gvProduct_eReq = CheckSelectedProducts(CheckBox_eReq)
    End Sub

    Private Sub CheckBox_REWeb_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_REWeb.CheckedChanged
        gvProduct_REWeb = CheckSelectedProducts(CheckBox_REWeb)
    End Sub

    Private Sub CheckBox_BBNC_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_BBNC.CheckedChanged
        gvProduct_BBNC = CheckSelectedProducts(CheckBox_BBNC)
    End Sub

    ''' <summary>
    ''' gvOS_64bit chooses which uninstall registry base CheckInstalledProducts reads.
    ''' </summary>
    Private Sub CheckBox_x64_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_x64.CheckedChanged
        If CheckBox_x64.Checked = True Then
            gvOS_64bit = True
        Else
            gvOS_64bit = False
        End If
    End Sub

    Private Sub CheckBox_W2K8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_W2K8.CheckedChanged
        If CheckBox_W2K8.Checked = True Then
            gvOS_W2K8 = True
        Else
            gvOS_W2K8 = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps gvProductSelected as a count of checked products and enables Next on Panel2 while it
    ''' is above zero. For example, checking FE and NC gives 2; unchecking FE gives 1 and Next stays
    ''' enabled; unchecking NC gives 0 and Next is disabled. The zero guard keeps the count from
    ''' going negative. The untyped parameter makes .Checked a late-bound call.
    ''' </summary>
    Private Function CheckSelectedProducts(SelectedProductCheckbox)
        Dim ProductStatus As Boolean
        If SelectedProductCheckbox.Checked = True Then
            ProductStatus = True
            gvProductSelected = gvProductSelected + 1
            Button_Next2.Enabled = True
        Else
            ProductStatus = False
            If Not (gvProductSelected = 0) Then
                gvProductSelected = gvProductSelected - 1
                If gvProductSelected = 0 Then Button_Next2.Enabled = False
            End If
        End If
        Return ProductStatus
    End Function

    ''' <summary>
    ''' Nothing stops unless the user answers Yes.
    ''' </summary>
    Private Sub QuitProgram()
        Dim ConfirmQuit As Integer
        ConfirmQuit = MessageBox.Show("Are you sure you want to Quit?", "Confirm Quit Selection", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If ConfirmQuit = DialogResult.Yes Then
            ' CancelAsync only requests cancellation, and the worker must notice it itself.
            If BackgroundWorker_CheckSystem.IsBusy = True Then BackgroundWorker_CheckSystem.CancelAsync()
            ' For the permission worker, the process in Process_SetPerms is killed first, because
            ' cancelling the worker alone would not end that process.
            If BackgroundWorker_SetPerms.IsBusy = True Then
                Process_SetPerms.Kill()
                BackgroundWorker_SetPerms.CancelAsync()
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the DisplayName under the x64 or x86 uninstall base followed by the GUID. A found
    ''' name appends a detection line to gvStatusText and returns True. Otherwise it returns False
    ''' and, for most GUIDs, records a fatal line and sets gvErrorsEncountered.
    ''' </summary>
    Private Function CheckInstalledProducts(ByVal registryGUID As String, ByVal ProductName As String)
        Dim valDisplayName As String = Nothing
        Dim myInstallRegistryLocation As String = Nothing
        Dim ProductInstalled As Boolean = False

        If gvOS_64bit Then
            myInstallRegistryLocation = gvInstallRegistryLocationx64
        Else
            myInstallRegistryLocation = gvInstallRegistryLocationx86
        End If

        ' Registry.GetValue returns Nothing when the key is absent, and the default Nothing when
        ' the value is absent. In VB, Nothing = "" is True, so both cases fall into the
        ' not-installed branch.
        valDisplayName = My.Computer.Registry.GetValue(myInstallRegistryLocation & registryGUID, "DisplayName", Nothing)
        If valDisplayName = "" Then
            ' A missing gvGUID_BBNC1 or gvGUID_FE1 is not reported and does not set
            ' gvErrorsEncountered; the function just returns False, and the second GUID is checked.
            If Not (registryGUID = gvGUID_BBNC1 Or registryGUID = gvGUID_FE1) Then
                gvErrorsEncountered = True
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: " & ProductName & " is not installed or has not been detected ***"
                ProductInstalled = False
            End If
        Else
            gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] " & ProductName & " has been detected and appears to be installed"
            ProductInstalled = True
        End If
        Return ProductInstalled
    End Function

    ''' <summary>
    ''' Moves the caret to the end after each change, so the details box keeps scrolling to show the
    ''' latest status text.
    ''' </summary>
    Private Sub TextBox_SysCheckDetails_TextChanged(sender As Object, e As EventArgs) Handles TextBox_SysCheckDetails.TextChanged
        TextBox_SysCheckDetails.SelectionLength = 0
        TextBox_SysCheckDetails.SelectionStart = Len(TextBox_SysCheckDetails.Text)
        TextBox_SysCheckDetails.ScrollToCaret()
    End Sub

    Private Sub Button_Next4_Click(sender As Object, e As EventArgs) Handles Button_Next4.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = True
    End Sub

    Private Sub Button_Cancel5_Click(sender As Object, e As EventArgs) Handles Button_Cancel5.Click
        QuitProgram()
    End Sub

    Private Sub Button_Previous5_Click(sender As Object, e As EventArgs) Handles Button_Previous5.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = True
        Panel5.Visible = False
    End Sub

    ''' <summary>
    ''' Disables Previous and keeps Cancel available, so the only way out during the run is
    ''' QuitProgram. QuitProgram can then kill the process and cancel the worker.
    ''' </summary>
    Private Sub Button_SetPerms_Click(sender As Object, e As EventArgs) Handles Button_SetPerms.Click
        Button_Previous5.Enabled = False
        Button_Cancel5.Enabled = True
        StatusStripLabel1.Text = "Processing..."
        TextBox_NTFSStatus.Text = "Processing... This may take a few minutes to complete."
        Button_SetPerms.Visible = False
        TextBox_SetPermStatus.Visible = True
        Me.ProgressBar_SettingPerms.Visible = True
        Cursor.Current = Cursors.WaitCursor
        TextBox_SetPermStatus.Text = "Initiating permission setting process..."
        ' As with the system check, the worker flags are set before starting, so progress reports
        ' and CancelAsync are allowed.
        BackgroundWorker_SetPerms.WorkerReportsProgress = True
        BackgroundWorker_SetPerms.WorkerSupportsCancellation = True
        BackgroundWorker_SetPerms.RunWorkerAsync()
    End Sub

    Private Sub Button_Finish_Click(sender As Object, e As EventArgs) Handles Button_Finish.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes at most one trailing backslash: "C:\Users\admin\" becomes "C:\Users\admin", and
    ''' "C:\a\\" becomes "C:\a\". An empty string comes back unchanged.
    ''' </summary>
    Private Function TrimTrailingBackslash(ByVal FullFilePath As String)
        If Microsoft.VisualBasic.Right(FullFilePath, 1) = "\" Then Return Microsoft.VisualBasic.Left(FullFilePath, FullFilePath.Length - 1)
        Return FullFilePath
    End Function

    ''' <summary>
    ''' Process.Start on a file path opens it with its associated program. Any failure, such as a
    ''' missing file or an empty path, is caught and reported as a message.
    ''' </summary>
    Private Sub Button_ViewLogAllFile_Click(sender As Object, e As EventArgs) Handles Button_ViewLogAllFile.Click
        Try
            Process.Start(gvLog_AllFile)
        Catch ex As Exception
            MessageBox.Show("Error: Unable to open log file" & vbCrLf & vbCrLf &
                            "Description: There was a problem opening the selected log file. It may not exist, or may have to be opened manually.",
                            "PermFlash NTFS :: Error!",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the error log the same way, with the same failure message.
    ''' </summary>
    Private Sub Button_ViewLogErrFile_Click(sender As Object, e As EventArgs) Handles Button_ViewLogErrFile.Click
        Try
            Process.Start(gvLog_ErrFile)
        Catch ex As Exception
            MessageBox.Show("Error: Unable to open log file" & vbCrLf & vbCrLf &
                            "Description: There was a problem opening the selected log file. It may not exist, or may have to be opened manually.",
                            "PermFlash NTFS :: Error!",
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
