' Reacts to the set-permissions background worker. Its progress messages go to a status box. When
' it finishes, the progress controls are hidden and Finish replaces Cancel. The outcome is
' reported from the gvErrorsEncountered flag, and each log-view button appears only if its logging
' flag is on.
Option Strict On
Option Explicit On
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Private Sub BackgroundWorker_SetPerms_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker_SetPerms.ProgressChanged
        ' Only the UserState text passed with each progress report is shown, and each report
        ' replaces the last one; the percentage is ignored.
        TextBox_SetPermStatus.Text = CStr(e.UserState)
    End Sub

    Private Sub BackgroundWorker_SetPerms_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_SetPerms.RunWorkerCompleted
        ' This cleanup runs on every completion, so the user can always reach Finish and cannot
        ' cancel a worker that has already stopped.
        TextBox_SetPermStatus.Visible = False
        ToolStripProgressBar_CheckSys.Visible = False
        Button_Finish.Enabled = True
        Button_Cancel5.Enabled = False
        ProgressBar_SettingPerms.Visible = False
        Button_Finish.Focus()
        Cursor.Current = Cursors.Default

        ' The success or failure message depends only on this flag; e.Error and e.Cancelled are
        ' never examined.
        If gvErrorsEncountered = False Then
            TextBox_Final.Text = "Done!"
            TextBox_NTFSStatus.Text = "The NTFS permissions setting process was completed successfully!" & vbNewLine & _
                                        vbNewLine & _
                                        "This does not, however, indicate that no errors were encounted when setting NTFS permissions on specific files. " & _
                                        "If you chose the option to log permission errors, please review that file for potential errors. Any errors found will need to " & _
                                        "be corrected manually. If the log file is blank, then no errors were encountered."
            StatusStripLabel1.Text = "Complete..."
        Else
            TextBox_NTFSStatus.Text = "Utility failed due to unspecified errors encountered! Permissions could not be set..."
            TextBox_SetPermStatus.Text = ""
            StatusStripLabel1.Text = "Not Ready..."
        End If

        ' The log buttons are shown whether or not errors occurred.
        If gvLog_All = True Then
            Button_ViewLogAllFile.Visible = True
        End If

        If gvLog_Err = True Then
            Button_ViewLogErrFile.Visible = True
        End If


    End Sub


End Class
