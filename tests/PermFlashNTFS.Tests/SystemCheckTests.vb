''' <summary>
''' Runs the wizard's system check against a seeded registry and temporary folder tree, and asserts
''' on the log text it writes. Each test seeds HKEY_LOCAL_MACHINE values and files through the base
''' class helpers Reg, SeedFE, Folders and Metabase. It then calls RunCheck or Log, which reset the
''' globals, start a fresh form, tick the product check boxes, apply any options and pump messages
''' until a status line appears. Registry values written earlier in a test stay for later checks in
''' the same test. Several tests therefore change one value and run the check again to compare the
''' two logs.
''' </summary>
Public Class SystemCheckTests
    Inherits WizardTest

    ''' <summary>
    ''' Key holding the OS version values; tests overwrite CurrentVersion and ProductName here,
    ''' starting from the 5.2 that the base constructor writes.
    ''' </summary>
    Private Const NT As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>
    ''' Returns only the check's log text; options runs after the product page and before
    ''' Button_Next3 is pressed.
    ''' </summary>
    Private Function Log(ByVal products As String, Optional ByVal options As Action(Of Form_Main) = Nothing) As String
        Return RunCheck(products, options).TextBox_SysCheckDetails.Text
    End Function

    <Fact>
    Public Sub CheckPassesOnAnInstalledProduct()
        ' SeedFE registers FE under its first GUID with SystemPath Root\FE\ and creates FE and
        ' FE\SysDB, each holding one file.
        SeedFE()

        Dim wizard As Form_Main = RunCheck("FE")

        Dim details As String = wizard.TextBox_SysCheckDetails.Text
        Assert.Contains("[REG] Operating system detected as 32-bit", details)
        Assert.Contains("[REG] Operating system detected as Windows Server 2003", details)
        ' Root\WINDOWS comes from the WinDir variable set by the base constructor.
        Assert.Contains("[ENV] System Root located at " & Root & "\WINDOWS", details)
        ' The registry SystemPath ends in a backslash, yet the expected line has none, so the
        ' check must trim it.
        Assert.Contains("[REG] The Financial Edge was detected at location " & Root & "\FE", details)
        Assert.Contains("will be set for the following user or group: Builtin\Users", details)
        Assert.EndsWith("::STATUS = PASSED - Press Next to continue", details)
        Assert.True(wizard.Button_Next4.Enabled And wizard.Button_Previous4.Enabled)
    End Sub

    <Fact>
    Public Sub CheckFailsWhenASelectedProductIsMissing()
        SeedFE()

        ' Products are space-separated check-box suffixes; TRE has no registry entry, so one
        ' missing product fails the whole check even though FE is found.
        Dim wizard As Form_Main = RunCheck("FE TRE")

        Assert.Contains("*** Fatal Error: The Researcher's Edge is not installed or has not been detected ***", wizard.TextBox_SysCheckDetails.Text)
        Assert.EndsWith("::STATUS = FAILED - Utility cannot continue", wizard.TextBox_SysCheckDetails.Text)
        Assert.False(wizard.Button_Next4.Enabled)
        Assert.True(wizard.Button_Previous4.Enabled)
    End Sub

    <Fact>
    Public Sub CheckFailsWhenNoSelectedProductIsInstalled()
        ' Nothing is seeded, so the only selected product is absent and the check reports that no
        ' product is installed at all.
        Assert.Contains("*** Fatal Error: Installation details could not be retrieved because no valid product(s) are installed ***", Log("TRE"))
    End Sub

    <Fact>
    Public Sub OperatingSystemVersionComesFromTheRegistry()
        SeedFE()
        ' Each entry is CurrentVersion|ProductName|expected name|expected gvOS_W2K8. For 6.0,
        ' ProductName decides: Windows Vista Business yields Windows Vista and False, while
        ' Windows Server 2008 Standard yields Windows Server 2008 and True.
        For Each os In {"5.0||Windows Server 2000|False", "5.1||Windows XP|False", "6.0|Windows Server 2008 Standard|Windows Server 2008|True",
                        "6.0|Windows Vista Business|Windows Vista|False", "6.1|Windows 7 Professional|Windows 7|True", "6.2|Windows Server 2012|Windows Server 2012|True"}
            Dim parts As String() = os.Split("|"c)
            ' The same values are overwritten on each pass, and Log resets the globals and builds
            ' a new form, so only the registry carries over between passes.
            Reg(NT, "CurrentVersion", parts(0))
            Reg(NT, "ProductName", parts(1))

            Dim details As String = Log("FE")

            ' The trailing vbCrLf means the logged name must end there, so a longer name that
            ' begins with the expected one does not match.
            Assert.Contains("[REG] Operating system detected as " & parts(2) & vbCrLf, details)
            ' gvOS_W2K8 is read after Log returns, so it holds the value set by that pass's check.
            Assert.Equal(CBool(parts(3)), gvOS_W2K8)
            Assert.EndsWith("PASSED - Press Next to continue", details)
        Next
    End Sub

    <Fact>
    Public Sub UnknownOperatingSystemIsFatalUnlessOverridden()
        SeedFE()
        ' An empty CurrentVersion is reported as a registry access failure, not as an unknown
        ' version.
        Reg(NT, "CurrentVersion", "")
        Dim unreadable As String = Log("FE")
        Assert.Contains("*** Fatal Error: Connection failed. Could not access registry ***", unreadable)
        Assert.EndsWith("FAILED - Utility cannot continue", unreadable)

        ' A version outside the known list, such as 10.0, gives the separate unknown-version
        ' error.
        Reg(NT, "CurrentVersion", "10.0")
        Dim unknown As String = Log("FE")
        Assert.DoesNotContain("Connection failed", unknown)
        Assert.Contains("*** Fatal Error: Operating system version could not be detected.", unknown)
        Assert.EndsWith("FAILED - Utility cannot continue", unknown)

        ' Ticking CheckBox_W2K8 before Button_Next3 overrides detection and turns the same unknown
        ' version into a pass.
        Dim forced As String = Log("FE", Sub(w) w.CheckBox_W2K8.Checked = True)
        Assert.Contains("Operating system forced as Windows Server 2K8+ by user (detection override)", forced)
        Assert.EndsWith("PASSED - Press Next to continue", forced)
    End Sub

    <Fact>
    Public Sub SixtyFourBitReadsTheWow6432NodeAndX86Folders()
        ' Only Wow6432Node keys are written, so FE can be found only when the check reads the
        ' 64-bit locations.
        Reg("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\" & gvGUID_FE1, "DisplayName", "The Financial Edge")
        Reg("SOFTWARE\Wow6432Node\Eltelix\AFNINI\The Financial Edge\General", "SystemPath", Root & "\FE")

        ' CheckBox_x64 forces 64-bit mode before any Wow6432Node version exists; the folder lines
        ' then come from the (x86) environment variables.
        Dim forced As String = Log("FE", Sub(w) w.CheckBox_x64.Checked = True)
        Assert.Contains("Operating system forced as 64-bit by user (detection override)", forced)
        Assert.Contains("[ENV] Program Files located at " & Root & "\Program Files (x86)", forced)
        Assert.Contains("[ENV] Common Files located at " & Root & "\Common Files (x86)", forced)
        Assert.EndsWith("PASSED - Press Next to continue", forced)

        ' Writing CurrentVersion under Wow6432Node lets the check detect 64-bit without the
        ' override.
        Reg("SOFTWARE\Wow6432Node\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", "5.2")
        Dim detected As String = Log("FE")
        Assert.Contains("[REG] Operating system detected as 64-bit", detected)
        Assert.Contains("[REG] The Financial Edge was detected at location " & Root & "\FE", detected)
    End Sub

    <Fact>
    Public Sub MissingEnvironmentFolderIsFatal()
        SeedFE()
        ' Clearing WinDir removes the system root, which is fatal even though FE is installed.
        Environment.SetEnvironmentVariable("WinDir", Nothing)

        Dim details As String = Log("FE")

        Assert.Contains("*** Fatal Error: System Root location not found ***", details)
        Assert.EndsWith("FAILED - Utility cannot continue", details)
    End Sub

    <Fact>
    Public Sub FinancialEdgeIsFoundUnderItsSecondGuid()
        ' FE is registered only under the second GUID; the check logs the combined detection
        ' message and no fatal error.
        SeedFE(gvGUID_FE2)

        Dim details As String = Log("FE")

        Assert.Contains("[REG] The Financial / Education Edge has been detected and appears to be installed", details)
        Assert.DoesNotContain("Fatal Error", details)
        Assert.EndsWith("PASSED - Press Next to continue", details)
    End Sub

    ''' <summary>
    ''' Seeds FE plus FAWeb: an uninstall entry with version 7.83.1 and a ClassDocsPath ending in a
    ''' backslash, which the log shows trimmed.
    ''' </summary>
    Private Sub SeedFAWeb()
        SeedFE()
        Reg(Uninstall & gvGUID_FAWeb, "DisplayName", "Faculty Access for the Web")
        Reg(Uninstall & gvGUID_FAWeb, "DisplayVersion", "7.83.1")
        Reg("SOFTWARE\Eltelix\FAWeb7", "ClassDocsPath", Root & "\ClassDocs\")
    End Sub

    <Fact>
    Public Sub WebProductIsFoundThroughWmiThenTheMetabase()
        SeedFAWeb()
        ' Metabase writes one IIsWebVirtualDir per Location=Path pair into
        ' Root\WINDOWS\System32\Inetsrv\MetaBase.xml.
        Metabase("FAWeb7=" & Root & "\Web\FAWeb7", "BBWebClient=" & Root & "\Web\BBWebClient")
        Dim wmi As String = Log("FAWeb")
        ' DisplayVersion 7.83.1 is logged as (7.83), keeping only its first two parts.
        Assert.Contains("[WMI] Faculty Access for the Web (7.83) was detected at location " & Root & "\Web\FAWeb7", wmi)
        Assert.Contains("[WMI] BBWebClient was detected at location " & Root & "\Web\BBWebClient", wmi)
        Assert.Contains("[REG] Faculty Access for the Web ""Class Documents"" folder was detected at location " & Root & "\ClassDocs", wmi)
        Assert.EndsWith("PASSED - Press Next to continue", wmi)

        ' Renaming the virtual directory from FAWeb7 to Faculty changes the detection tag from
        ' [WMI] to [MET] for the same path.
        Metabase("Faculty=" & Root & "\Web\FAWeb7", "BBWebClient=" & Root & "\Web\BBWebClient")
        Dim fromMetabase As String = Log("FAWeb")
        Assert.Contains("[MET] Faculty Access for the Web (7.83) was detected at location " & Root & "\Web\FAWeb7", fromMetabase)
        Assert.EndsWith("PASSED - Press Next to continue", fromMetabase)
    End Sub

    <Fact>
    Public Sub CancelledFolderPromptIsFatal()
        SeedFAWeb()
        Dim wizard As Form_Main = Nothing

        ' shown:=False only creates the form's handle; with CheckBox_IISOverride ticked the check
        ' opens prompts, and each one is answered with Cancel.
        Dim prompts = Answering(DialogResult.Cancel, Sub() wizard = RunCheck("FAWeb", Sub(w) w.CheckBox_IISOverride.Checked = True, shown:=False))

        Assert.NotEmpty(prompts)
        ' Cancelling leaves both locations undetected, and each gives its own fatal error.
        Assert.Contains("*** Fatal Error: Unable to detect installation location for Faculty Access for the Web ***", wizard.TextBox_SysCheckDetails.Text)
        Assert.Contains("*** Fatal Error: Unable to detect installation location for BBWebClient ***", wizard.TextBox_SysCheckDetails.Text)
        Assert.EndsWith("FAILED - Utility cannot continue", wizard.TextBox_SysCheckDetails.Text)
    End Sub

    <Fact>
    Public Sub NetClassroomNotesMissingClassDocumentsAndDropbox()
        SeedFE()
        Reg(Uninstall & gvGUID_NC, "DisplayName", "NetClassroom")
        Reg(Uninstall & gvGUID_NC, "DisplayVersion", "7.83.2")
        Metabase("NetClassroom7=" & Root & "\Web\NC7", "BBWebClient=" & Root & "\Web\BBWebClient")
        ' Missing class-document and dropbox paths give non-fatal errors only, so the check still
        ' passes.
        Dim missing As String = Log("NC")
        Assert.Contains("[WMI] NetClassroom (7.83) was detected at location " & Root & "\Web\NC7", missing)
        Assert.Contains("*** Non-Fatal Error: Unable to detect location for the Faculty Access for the Web ""Class Documents"" folder.", missing)
        Assert.Contains("*** Non-Fatal Error: Unable to detect location for the NetClassroom ""Assignment Dropbox"" folder.", missing)
        Assert.EndsWith("PASSED - Press Next to continue", missing)

        ' Adding both paths with trailing backslashes turns the two warnings into detection lines,
        ' with the backslashes trimmed.
        Reg("SOFTWARE\Eltelix\FAWeb7", "ClassDocsPath", Root & "\ClassDocs\")
        Reg("SOFTWARE\Eltelix\NetClassroom7", "AssignmentDropboxPath", Root & "\Dropbox\")
        Dim found As String = Log("NC")
        Assert.Contains("[REG] The Faculty Access for the Web ""Class Documents"" folder was detected at location " & Root & "\ClassDocs", found)
        Assert.Contains("[REG] The NetClassroom ""Assignment Dropbox"" folder was detected at location " & Root & "\Dropbox", found)
    End Sub

    <Fact>
    Public Sub NetCommunityNeedsOneOfItsParts()
        ' Only the gvGUID_BBNC1 uninstall entry exists, with no FE and no location, so the check
        ' fails.
        Reg(Uninstall & gvGUID_BBNC1, "DisplayName", "NetCommunity")
        Dim none As String = Log("BBNC")
        Assert.Contains("*** Fatal Error: Unable to detect an installation location for NetCommunity ***", none)
        Assert.EndsWith("FAILED - Utility cannot continue", none)

        ' A PluginService SystemPath on its own is enough for the check to pass.
        Reg("SOFTWARE\Eltelix\PluginService", "SystemPath", Root & "\PluginService\")
        Dim one As String = Log("BBNC")
        Assert.Contains("[REG] NetCommunity:PluginService was detected at location " & Root & "\PluginService", one)
        Assert.EndsWith("PASSED - Press Next to continue", one)
    End Sub

    <Fact>
    Public Sub NetCommunityFindsTheInternetGuestAccount()
        ' FE under the second GUID still yields its location line here, because SeedFE also writes
        ' SystemPath.
        SeedFE(gvGUID_FE2)
        Reg(Uninstall & gvGUID_BBNC2, "DisplayName", "NetCommunity")
        Reg(Uninstall & gvGUID_OCC, "DisplayName", "Online Campus Community")
        Reg("SOFTWARE\Eltelix\NetCommunity", "SystemPath", Root & "\NetCommunity")
        Dim fallback As String = Log("BBNC")
        Assert.Contains("[REG] The Financial Edge was detected at location " & Root & "\FE", fallback)
        ' No IUSR_ account exists yet, so the account falls back to IUSR_ plus the ComputerName
        ' PFTEST set by the base constructor.
        Assert.Contains("defaulting to standard IIS6 format; IUSR account has been set to IUSR_PFTEST ***", fallback)
        Assert.EndsWith("PASSED - Press Next to continue", fallback)

        ' Creates a local account named IUSR_WEB01 for the check to find; the Finally removes it
        ' even if the assertion fails.
        Process.Start("useradd", "-M -N IUSR_WEB01").WaitForExit()
        Try
            Assert.Contains("Internet Guest Account username has been detected as IUSR_WEB01", Log("BBNC"))
        Finally
            Process.Start("userdel", "IUSR_WEB01").WaitForExit()
        End Try

        ' With CurrentVersion 6.1 the guest account is logged as plain IUSR, with no computer-name
        ' suffix.
        Reg(NT, "CurrentVersion", "6.1")
        Assert.Contains("Internet Guest Account is IUSR" & vbCrLf, Log("BBNC"))
    End Sub

End Class
