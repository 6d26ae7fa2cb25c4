' Drives the system-check and options pages of the main form, working almost entirely through
' shared module-level variables. A background worker streams its progress and full details text
' into the page. On completion, the shared error flag decides whether Next is enabled. The option
' checkboxes and ThreadProc copy the user's choices into those shared variables. The clipboard
' link and Timer1 work as a pair: the click saves the status text, disables the link and starts
' the timer, and the tick puts the text back and re-enables the link.
Imports System.Environment

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    ' Required during instanceing for ThreadProc
    Public Sub ThreadProc()
        ' SpecialFolder comes from the System.Environment import, so the browser opens rooted at
        ' the desktop.
        FolderBrowserDialog_WebProducts.RootFolder = SpecialFolder.Desktop
        Dim dresult As DialogResult = FolderBrowserDialog_WebProducts.ShowDialog()
        ' Any result other than Cancel, such as OK, is taken as a chosen folder.
        If dresult <> Windows.Forms.DialogResult.Cancel Then
            gvInstallPath_WebProdTemp = FolderBrowserDialog_WebProducts.SelectedPath
        Else
            ' On cancel, the stored path is emptied so an earlier choice is not reused.
            gvInstallPath_WebProdTemp = ""
        End If
        ' Clearing SelectedPath stops the dialog from preselecting the last folder on its next
        ' use.
        FolderBrowserDialog_WebProducts.SelectedPath = ""  'reset so it prompts each time without remembering last selection
    End Sub

    'shows progress through the system check as it takes place
    Private Sub BackgroundWorker_CheckSystem_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker_CheckSystem.ProgressChanged
        ' ProgressPercentage must lie within the bar's Minimum and Maximum, or setting Value
        ' throws.
        Me.ToolStripProgressBar_CheckSys.Value = e.ProgressPercentage
        ' The whole details text is replaced rather than appended, so each report must carry the
        ' full log so far; UserState is an Object and is converted to a string implicitly.
        Me.TextBox_SysCheckDetails.Text = e.UserState
    End Sub

    ' sets the form when system check completes
    Private Sub BackgroundWorker_CheckSystem_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_CheckSystem.RunWorkerCompleted
        Dim _Status As String
        ' The shared error flag alone picks the pass or fail branch, and this handler never resets
        ' it.
        If gvErrorsEncountered = False Then
            Me.TextBox_SysCheckStatus.Text = "System Check completed successfully! Press Next to continue..."
            ' Next is enabled only on a pass, so a failed check leaves the wizard unable to move
            ' forward.
            Me.Button_Next4.Enabled = True
            Me.StatusStripLabel1.Text = "Ready..."
            _Status = "PASSED - Press Next to continue"
        Else
            Me.TextBox_SysCheckStatus.Text = "System Check failed! Review the log below for details..."
            Me.StatusStripLabel1.Text = "Not Ready..."
            _Status = "FAILED - Utility cannot continue"
        End If
        ' insert the log error
        Me.TextBox_SysCheckDetails.Text = Me.TextBox_SysCheckDetails.Text + vbCrLf & vbCrLf & "::SYSTEM CHECK COMPLETE" & vbCrLf & "::STATUS = " & _Status
        ' Previous is re-enabled in both outcomes so the user can always go back.
        Me.Button_Previous4.Enabled = True
        ' This puts back the default pointer after the check.
        Windows.Forms.Cursor.Current = Cursors.Default
        'hide the progress bar
        Me.ToolStripProgressBar_CheckSys.Visible = False
    End Sub

    ' show the syscheck FAQ
    Private Sub LinkLabel_Explain1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_Explain1.LinkClicked
        Form_Explanation.Show()
    End Sub

    ' copies the log error to the clipboard
    Private Sub LinkLabel_ClipboardCopy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_ClipboardCopy.LinkClicked
        'save the status
        gvStatusBeforeCopy = StatusStripLabel1.Text

        ' The link stays disabled until Timer1 ticks, so a second click cannot overwrite the saved
        ' status with the temporary "Copied" message.
        Me.LinkLabel_ClipboardCopy.Enabled = False
        ' The clipboard can be held by another process, so a failure shows an error message
        ' instead of raising an exception.
        Try
            Clipboard.SetDataObject(Me.TextBox_SysCheckDetails.Text)
            StatusStripLabel1.Text = "Copied to clipboard..."
        Catch ex As Exception
            StatusStripLabel1.Text = "Error - unable to copy..."
        End Try
        ' This starts the timer whose tick restores the status text and the link.
        Me.Timer1.Enabled = True
    End Sub

    ' set to show or hide the user permission choice
    Private Sub CheckBox_PermUserName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_PermUserName.CheckedChanged
        ' The user name is copied to the shared variable at the moment the box is checked.
        If CheckBox_PermUserName.Checked = True Then
            TextBox_PermUserName.Enabled = True
            TextBox_PermUserName.Visible = True
            gvPermUserName = TextBox_PermUserName.Text
        Else
            TextBox_PermUserName.Enabled = False
            TextBox_PermUserName.Visible = False
            ' Unchecking hides the box and empties it.
            TextBox_PermUserName.Text = ""
        End If
    End Sub

    ' set to show or hide the IIS Override Option
    Private Sub CheckBox_IISOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_IISOverride.CheckedChanged
        ' This mirrors the checkbox into the shared override flag.
        If CheckBox_IISOverride.Checked = True Then
            gvIISOverride = True
        Else
            gvIISOverride = False
        End If
    End Sub

    ' list the ToolTips for IIS
    Private Sub LinkLabel_IISDetection_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_IISDetection.LinkClicked
        ' The tooltip is set on both click and hover, so its text appears whichever happens first.
        ToolTip_IISDetection.SetToolTip(Me.LinkLabel_IISDetection, gvIISDetectionToolTip)
    End Sub

    Private Sub LinkLabel_userPerms_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_userPerms.LinkClicked
        ToolTip_userPerms.SetToolTip(Me.LinkLabel_userPerms, gvIISUserPermsToolTip)
    End Sub

    Private Sub LinkLabel_logErr_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel_logErr.LinkClicked
        ToolTip_logErr.SetToolTip(Me.LinkLabel_logErr, gvLogErrToolTip)
    End Sub

    Private Sub LinkLabel_IISDetection_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel_IISDetection.MouseHover
        ToolTip_IISDetection.SetToolTip(Me.LinkLabel_IISDetection, gvIISDetectionToolTip)
    End Sub

    Private Sub LinkLabel_userPerms_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel_userPerms.MouseHover
        ToolTip_userPerms.SetToolTip(Me.LinkLabel_userPerms, gvIISUserPermsToolTip)
    End Sub

    Private Sub LinkLabel_logErr_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel_logErr.MouseHover
        ToolTip_logErr.SetToolTip(Me.LinkLabel_logErr, gvLogErrToolTip)
    End Sub

    'reset the clipboard copy link
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' This puts back the status text saved when the copy was made.
        StatusStripLabel1.Text = gvStatusBeforeCopy
        ' Disabling the timer makes it fire once per copy.
        Me.Timer1.Enabled = False
        Me.LinkLabel_ClipboardCopy.Enabled = True
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click

    End Sub
End Class
