''' <summary>
''' Drives Form_Main through its five wizard pages by clicking buttons and setting controls, then
''' checks which page is visible, which buttons are enabled and which globals the pages set. Page
''' finds the one visible panel. Message boxes raised by a click are answered through Answering, and
''' the tests match the texts it returns. Tests that reach the system check or the clipboard timer
''' call Pump with the condition they wait for.
''' </summary>
Public Class PageTests
    Inherits WizardTest

    ''' <summary>The wizard page (1 to 5) that alone is visible.</summary>
    Private Shared Function Page(ByVal wizard As Form_Main) As Integer
        Dim panels As Panel() = {wizard.Panel1, wizard.Panel2, wizard.Panel3, wizard.Panel4, wizard.Panel5}
        ' Assert.Single fails when no panel or more than one is visible, so Page also proves that
        ' exactly one page shows. FindIndex counts from zero, hence the plus one: Panel3 visible
        ' gives 3.
        Assert.Single(panels, Function(p) p.Visible)
        Return Array.FindIndex(panels, Function(p) p.Visible) + 1
    End Function

    <Fact>
    Public Sub NextNeedsAtLeastOneProduct()
        Dim wizard As Form_Main = Start()
        Click(wizard.Button_Next1)
        Assert.Equal(2, Page(wizard))
        ' Page 2 opens with no product checked, so Next starts disabled.
        Assert.False(wizard.Button_Next2.Enabled)

        wizard.CheckBox_FE.Checked = True
        wizard.CheckBox_BBNC.Checked = True
        Assert.True(wizard.Button_Next2.Enabled)
        ' Unchecking one of two products still leaves one selected, so Next stays enabled. Only
        ' clearing the last one disables it and leaves both product globals False.
        wizard.CheckBox_FE.Checked = False
        Assert.True(wizard.Button_Next2.Enabled)
        wizard.CheckBox_BBNC.Checked = False
        Assert.False(wizard.Button_Next2.Enabled)
        Assert.False(gvProduct_FE Or gvProduct_BBNC)
    End Sub

    <Fact>
    Public Sub OptionsDependOnTheSelectedProducts()
        Dim wizard As Form_Main = Start()
        Click(wizard.Button_Next1)
        ' Earlier boxes are not unchecked between passes, so the selection grows. BBNC alone
        ' disables both options, BBNC with NC enables only the IIS override, and all three also
        ' enable the user-name choice.
        For Each product In {"BBNC", "NC", "TRE"}
            DirectCast(wizard.Panel2.Controls("CheckBox_" & product), CheckBox).Checked = True
            Click(wizard.Button_Next2)
            Assert.Equal(3, Page(wizard))
            Assert.Equal(product = "TRE", wizard.CheckBox_PermUserName.Enabled)
            Assert.Equal(product <> "BBNC", wizard.CheckBox_IISOverride.Enabled)
            Click(wizard.Button_Previous3)
        Next
        ' This is read without hovering over or clicking the link, so the tooltip is expected to
        ' be set once page 3 has been shown.
        Assert.Equal(gvIISUserPermsToolTip, wizard.ToolTip_userPerms.GetToolTip(wizard.LinkLabel_userPerms))
    End Sub

    <Fact>
    Public Sub NextChecksTheLogsAndTheUserName()
        Dim wizard As Form_Main = Start()
        Click(wizard.Button_Next1)
        wizard.CheckBox_FE.Checked = True
        Click(wizard.Button_Next2)
        Dim pressNext As Action = Sub() Click(wizard.Button_Next3)

        wizard.CheckBox_LogAll.Checked = True
        ' Logging all changes with an empty path is refused with one message, and the wizard stays
        ' on page 3.
        Assert.StartsWith("Error: Blank Log Location", Assert.Single(Answering(DialogResult.OK, pressNext)))
        Assert.Equal(3, Page(wizard))

        ' Giving the change log the same file as the error log brings the duplicate-name message.
        wizard.TextBox_LogAll.Text = wizard.TextBox_LogErr.Text
        Assert.StartsWith("Error: Duplicate File Names Selected", Assert.Single(Answering(DialogResult.OK, pressNext)))
        Assert.Equal(3, Page(wizard))

        wizard.CheckBox_LogAll.Checked = False
        ' Checking the box copies the still empty text into gvPermUserName, so Next rejects the
        ' missing name.
        wizard.CheckBox_PermUserName.Checked = True
        Assert.StartsWith("Error: Unspecified user name", Assert.Single(Answering(DialogResult.OK, pressNext)))
        Assert.Equal(3, Page(wizard))

        ' The name is typed after the box was checked, and the CheckedChanged handler does not
        ' copy it then. The assertion below therefore expects Next to take the name from the text
        ' box.
        wizard.TextBox_PermUserName.Text = "OFFICE\jo"
        Assert.Empty(Answering(DialogResult.OK, pressNext))
        Assert.Equal(4, Page(wizard))
        Assert.Equal("OFFICE\jo", gvPermUserName)
        ' RunWorkerCompleted re-enables Previous4, so this waits for the system check that Next
        ' started.
        Pump(Function() wizard.Button_Previous4.Enabled)
    End Sub

    <Fact>
    Public Sub ErrorLogDefaultsToTheDesktopAndKeepsTheChosenFile()
        ' The profile path ends in a backslash, yet the expected default has a single separator
        ' before Desktop.
        Environment.SetEnvironmentVariable("UserProfile", Root & "\profile\")
        Dim wizard As Form_Main = Start()
        Click(wizard.Button_Next1)
        wizard.CheckBox_RE.Checked = True
        Click(wizard.Button_Next2)
        Assert.Equal(Root & "\profile\Desktop\PermFlash NTFS ErrorLog.txt", wizard.TextBox_LogErr.Text)

        wizard.SaveFileDialog_LogErr.FileName = Root & "\errors.txt"
        ' Going back to page 2 and forward again must not put the desktop default back over the
        ' chosen file.
        Answering(DialogResult.OK, Sub() Click(wizard.Button_LogErr))
        Click(wizard.Button_Previous3)
        Click(wizard.Button_Next2)

        Assert.Equal(Root & "\errors.txt", wizard.TextBox_LogErr.Text)
    End Sub

    <Fact>
    Public Sub CopyToClipboardCopiesTheCheckLog()
        Dim wizard As Form_Main = RunCheck("FE")

        Click(wizard.LinkLabel_ClipboardCopy)

        Assert.Equal(wizard.TextBox_SysCheckDetails.Text, Clipboard.GetText())
        Assert.Equal("Copied to clipboard...", wizard.StatusStripLabel1.Text)
        ' Timer1 puts back the status saved before the copy. Here that is Not Ready..., which
        ' RunWorkerCompleted sets when the check fails. The same tick enables the link again.
        Pump(Function() wizard.StatusStripLabel1.Text = "Not Ready...")
        Assert.True(wizard.LinkLabel_ClipboardCopy.Enabled)
    End Sub

    <Fact>
    Public Sub CancelAsksBeforeQuittingAndFinishCloses()
        Dim wizard As Form_Main = Start()
        ' Answering No leaves the form open and only Yes hides it, while Finish closes without
        ' asking.
        Assert.Equal("Are you sure you want to Quit?", Assert.Single(Answering(DialogResult.No, Sub() Click(wizard.Button_Cancel1))))
        Assert.True(wizard.Visible)
        Answering(DialogResult.Yes, Sub() Click(wizard.Button_Cancel1))
        Assert.False(wizard.Visible)

        Dim finished As Form_Main = Start()
        Click(finished.Button_Finish)
        Assert.False(finished.Visible)
    End Sub

    <Fact>
    Public Sub PreviousGoesBackOnePage()
        SeedFE()
        Dim wizard As Form_Main = RunCheck("FE")
        Click(wizard.Button_Next4)
        Assert.Equal(5, Page(wizard))

        ' Starting from page 5, each Previous button moves back one page, ending on page 1.
        For Each previous In {wizard.Button_Previous5, wizard.Button_Previous4, wizard.Button_Previous3, wizard.Button_Previous2}
            Dim before As Integer = Page(wizard)
            Click(previous)
            Assert.Equal(before - 1, Page(wizard))
        Next
    End Sub

    <Fact>
    Public Sub ViewLogReportsAMissingFile()
        ' This is set before Start, so the wizard begins with a log path that names no file.
        gvLog_ErrFile = Root & "\missing.txt"
        Dim wizard As Form_Main = Start()

        Dim seen = Answering(DialogResult.OK, Sub() Click(wizard.Button_ViewLogErrFile))

        Assert.StartsWith("Error: Unable to open log file", Assert.Single(seen))
    End Sub

End Class
