Imports System.IO
Imports System.Reflection

''' <summary>
''' Checks which grants Set Permissions hands to subinacl by reading the change and error logs back.
''' With the subinacl in Program.vb, each grant on an existing object appears as OBJECT : granted
''' ACCOUNT=RIGHTS, and an OBJECT\*.* target is listed file by file. A missing object gives Error:
''' OBJECT : the object cannot be found.
''' </summary>
Public Class SetPermissionsTests
    Inherits WizardTest

    <Fact>
    Public Sub SetPermissionsRunsSubInAclOnThePlayfile()
        SeedFE()
        Dim wizard As Form_Main = RunCheck("FE", Sub(w)
                                                     w.CheckBox_LogAll.Checked = True
                                                     w.TextBox_LogAll.Text = Root & "\changes.txt"
                                                 End Sub)
        Click(wizard.Button_Next4)

        SetPermissions(wizard)

        Assert.Equal("Done!", wizard.TextBox_Final.Text)
        Assert.True(wizard.Button_ViewLogAllFile.Visible And wizard.Button_ViewLogErrFile.Visible)
        ' The playfile written to the temp folder is expected to be gone once subinacl has run.
        Assert.False(File.Exists(Root & "\Temp\PermFlashPlayFile.txt"))
        Dim changes As String() = File.ReadAllLines(Root & "\changes.txt")
        Assert.Contains(Root & "\FE : granted Builtin\Users=f", changes)
        ' The FE\SysDB\*.* target is expanded to each file in that folder, so this line relies on
        ' a.txt being there.
        Assert.Contains(Root & "\FE\SysDB\a.txt : granted Builtin\Users=f", changes)
        ' Common Files\Eltelix was not created, so its grant ends up as an error in the default
        ' desktop error log.
        Assert.Contains("Error: " & Root & "\Common Files\Eltelix : the object cannot be found", File.ReadAllLines(Root & "\profile\Desktop\PermFlash NTFS ErrorLog.txt"))
    End Sub

    ''' <summary>
    ''' Runs Set Permissions over a folder tree where every product folder exists, with modGlobals
    ''' set as a passed check leaves them and then by each "name=value" setting (a modGlobals field
    ''' without its gv; {Root} stands for Root). Returns the change and error logs' lines without Root.
    ''' </summary>
    Private Function Grants(ByVal ParamArray settings() As String) As String()
        ' Every product folder is created, so an Error line in the result names an object outside
        ' this tree, such as msxml3.dll.
        Folders("FE", "FE\SysDB", "Common Files\Eltelix", "Common Files\System", "WINDOWS\temp", "WINDOWS\system32", "FAWeb", "FAWeb\PDF",
                "BBWebClient", "ClassDocs", "NC", "NC\PDF", "Dropbox", "RE", "RE\SysDB", "RE\Custom", "REWeb", "eReq", "TRE", "NetCommunity\ChartImages")
        ' Globals are reset first so settings from an earlier call to Grants do not carry over.
        ResetGlobals()
        Dim defaults As String() = {"WorkingDir=" & Directory.GetCurrentDirectory(), "TempDir={Root}\Temp", "WinDir={Root}\WINDOWS",
            "CommonFilesDir={Root}\Common Files", "PermUserName=Builtin\Users", "InstallPath_FAWebClassDocs={Root}\ClassDocs",
            "InstallPath_NCDropbox={Root}\Dropbox", "Log_AllFile={Root}\changes.txt", "Log_ErrFile={Root}\errors.txt"}
        ' Settings apply in order: defaults, then one install path per product, then the caller's
        ' settings. A later setting for the same field wins, so InstallPath_FAWebClassDocs= with
        ' no value empties the default ClassDocs path.
        For Each setting In defaults.Concat({"FE", "FAWeb", "BBWebClient", "NC", "RE", "REWeb", "eReq", "TRE"}.Select(Function(p) "InstallPath_" & p & "={Root}\" & p)).Concat(settings)
            ' gv plus the name before the first = picks the static field. An unknown name gives
            ' Nothing, and SetValue then throws a NullReferenceException.
            Dim field As FieldInfo = GetType(modGlobals).GetField("gv" & setting.Split("="c)(0), BindingFlags.Static Or BindingFlags.NonPublic)
            ' The value is everything after the first =, with {Root} replaced, converted to the
            ' field's type. For example, Product_FE=True sets the Boolean gvProduct_FE to True,
            ' and PermUserName=OFFICE\jo sets the string OFFICE\jo.
            field.SetValue(Nothing, Convert.ChangeType(setting.Substring(setting.IndexOf("="c) + 1).Replace("{Root}", Root), field.FieldType))
        Next
        ' Old logs are removed so a stale file cannot hand back lines from an earlier call.
        ' File.Delete does nothing when the file is absent.
        File.Delete(Root & "\changes.txt")
        File.Delete(Root & "\errors.txt")
        SetPermissions(Start())
        ' Change lines come first, then error lines, with Root cut out, so \FE in the assertions
        ' stands for Root\FE.
        Return File.ReadAllLines(Root & "\changes.txt").Concat(File.ReadAllLines(Root & "\errors.txt")).Select(Function(line) line.Replace(Root, "")).ToArray()
    End Function

    <Fact>
    Public Sub FacultyAccessGrantsByVersionAndOperatingSystem()
        ' Version 7.83 grants to bbfewebgroup and network service, but nothing on system32 or
        ' Common Files\System.
        Dim latest As String() = Grants("Product_FAWeb=True", "InstallVersion_FAWeb=7.83")
        Assert.Contains("\FE : granted bbfewebgroup=e", latest)
        Assert.Contains("\FAWeb\PDF : granted network service=rxw", latest)
        Assert.DoesNotContain(latest, Function(line) line.StartsWith("\WINDOWS\system32 :") Or line.StartsWith("\Common Files\System :"))

        ' With OS_W2K8 set, 7.82 grants the FE folder to iusr instead.
        Assert.Contains("\FE : granted iusr=e", Grants("Product_FAWeb=True", "InstallVersion_FAWeb=7.82", "OS_W2K8=True"))

        ' At 7.78, grants on system32 and Common Files\System come back.
        Dim listed As String() = Grants("Product_FAWeb=True", "InstallVersion_FAWeb=7.78", "OS_W2K8=True")
        Assert.Contains("\WINDOWS\system32 : granted iusr=r", listed)
        Assert.Contains("\Common Files\System : granted iusr=e", listed)
        Assert.Contains("\FE\SysDB : granted network service=rxw", listed)

        ' At 7.76 only bbfewebgroup and aspnet appear, with no iusr or network service grant even
        ' on W2K8.
        Dim older As String() = Grants("Product_FAWeb=True", "InstallVersion_FAWeb=7.76", "OS_W2K8=True")
        Assert.Contains("\FE : granted bbfewebgroup=e", older)
        Assert.Contains("\ClassDocs : granted aspnet=rxw", older)
        Assert.DoesNotContain(older, Function(line) line.Contains("iusr") Or line.Contains("network service"))
    End Sub

    <Fact>
    Public Sub NetClassroomGrantsByVersion()
        Dim latest As String() = Grants("Product_NC=True", "InstallVersion_NC=7.83")
        Assert.Contains("\NC : granted bbnetclassroomgroup=e", latest)
        Assert.Contains("\Dropbox : granted network service=rxwc", latest)
        Assert.Contains("\ClassDocs : granted network service=rxwc", latest)

        ' An empty ClassDocs path has to be skipped rather than written. FindObjects returns
        ' Nothing for an empty +file target, so writing it would log an Error line.
        Dim noClassDocs As String() = Grants("Product_NC=True", "InstallVersion_NC=7.83", "InstallPath_FAWebClassDocs=")
        Assert.DoesNotContain(noClassDocs, Function(line) line.StartsWith("Error") Or line.StartsWith("\ClassDocs"))

        Dim v782 As String() = Grants("Product_NC=True", "InstallVersion_NC=7.82", "OS_W2K8=True")
        Assert.Contains("\NC : granted iusr=e", v782)
        Assert.Contains("\ClassDocs : granted network service=rxwc", v782)
        ' At 7.82, ClassDocs is still granted but the Dropbox folder no longer is.
        Assert.DoesNotContain(v782, Function(line) line.StartsWith("\Dropbox"))

        Dim listed As String() = Grants("Product_NC=True", "InstallVersion_NC=7.80")
        Assert.Contains("\WINDOWS\system32 : granted bbnetclassroomgroup=r", listed)
        Assert.Contains("\FE\SysDB : granted bbnetclassroomgroup=rxw", listed)

        ' At 7.70, NC\PDF is granted to both aspnet and network service, and nothing goes to iusr
        ' even on W2K8.
        Dim older As String() = Grants("Product_NC=True", "InstallVersion_NC=7.70", "OS_W2K8=True")
        Assert.Contains("\NC\PDF : granted aspnet=rxw", older)
        Assert.Contains("\NC\PDF : granted network service=rxwc", older)
        Assert.DoesNotContain(older, Function(line) line.Contains("iusr"))
    End Sub

    <Fact>
    Public Sub DesktopProductsGrantTheChosenUser()
        ' The chosen user replaces the Builtin\Users default on every desktop-product path, and
        ' the TRE\*.* target expands to its file a.txt.
        Dim lines As String() = Grants("Product_FE=True", "Product_RE=True", "Product_TRE=True", "PermUserName=OFFICE\jo")

        For Each granted In {"\FE\SysDB : granted OFFICE\jo=f", "\RE\SysDB : granted OFFICE\jo=f", "\TRE\a.txt : granted OFFICE\jo=f",
                             "\Common Files\Eltelix : granted OFFICE\jo=f", "\WINDOWS\system32 : granted OFFICE\jo=e"}
            Assert.Contains(granted, lines)
        Next
        ' No Error line means every object these three products name exists in the folder tree.
        Assert.DoesNotContain(lines, Function(line) line.Contains("Builtin\Users") Or line.StartsWith("Error"))
    End Sub

    <Fact>
    Public Sub RequisitionsAndREWebGrantTheirGroups()
        ' eReq grants its folder to bbfewebgroup and the web client folder to aspnet.
        Dim eReq As String() = Grants("Product_eReq=True", "OS_W2K8=True")
        Assert.Contains("\eReq : granted bbfewebgroup=e", eReq)
        Assert.Contains("\BBWebClient : granted aspnet=rxw", eReq)

        ' REWeb grants bbreweb7group full rights on its folder and the Windows temp folder, and
        ' aspnet full rights on RE\SysDB.
        Dim reWeb As String() = Grants("Product_REWeb=True")
        Assert.Contains("\REWeb : granted bbreweb7group=f", reWeb)
        Assert.Contains("\RE\SysDB : granted aspnet=f", reWeb)
        Assert.Contains("\WINDOWS\temp : granted bbreweb7group=f", reWeb)
    End Sub

    <Fact>
    Public Sub NetCommunityGrantsByPartBitnessAndOcc()
        ' The full case sets 64-bit, OCC, a named IUSR account and both part paths. msxml3.dll
        ' exists in neither system folder, so both targets show up as errors.
        Dim full As String() = Grants("Product_BBNC=True", "OS_64bit=True", "OCCInstalled=True", "IUSR=IUSR_WEB01",
                                      "InstallPath_BBNC_NetCommunity={Root}\NetCommunity", "InstallPath_BBNC_RE7Service={Root}\RE7Service")
        Assert.Contains("\NetCommunity\ChartImages : granted IUSR_WEB01=rxwc", full)
        Assert.Contains("\RE\Custom : granted network service=f", full)
        Assert.Contains("Error: \WINDOWS\SysWOW64\msxml3.dll : the object cannot be found", full)
        Assert.Contains("Error: \WINDOWS\System32\msxml3.dll : the object cannot be found", full)
        Assert.Contains("\FE\SysDB : granted network service=rxw", full)

        ' With only the RE7Service path and no flags, the RE grant remains, but the SysWOW64, FE
        ' and NetCommunity targets drop out.
        Dim plain As String() = Grants("Product_BBNC=True", "InstallPath_BBNC_RE7Service={Root}\RE7Service")
        Assert.Contains("\RE\Custom : granted network service=f", plain)
        Assert.DoesNotContain(plain, Function(line) line.Contains("SysWOW64") Or line.StartsWith("\FE") Or line.StartsWith("\NetCommunity"))

        ' With neither part path set, nothing reaches either log, whatever the flags.
        Assert.Empty(Grants("Product_BBNC=True", "OS_64bit=True", "OCCInstalled=True"))
    End Sub

    <Fact>
    Public Sub LogOptionsChooseWhichLogsAreWritten()
        For Each chosen In {"changes errors", "changes", "errors", ""}
            ' Each pass puts its choice into both file names, so no file from another pass can
            ' satisfy File.Exists. For example, changes gives Root\changes changes.txt and
            ' Root\errors changes.txt.
            Dim changes As String = Root & "\changes " & chosen & ".txt", errors As String = Root & "\errors " & chosen & ".txt"
            ResetGlobals()
            gvWorkingDir = Directory.GetCurrentDirectory()
            gvTempDir = Root & "\Temp"
            gvProduct_TRE = True
            ' An empty path turns that log off. The run still ends with Done! and writes only the
            ' logs that have a path.
            gvLog_AllFile = If(chosen.Contains("changes"), changes, "")
            gvLog_ErrFile = If(chosen.Contains("errors"), errors, "")
            Dim wizard As Form_Main = Start()

            SetPermissions(wizard)

            Assert.Equal("Done!", wizard.TextBox_Final.Text)
            Assert.Equal(chosen.Contains("changes"), File.Exists(changes))
            Assert.Equal(chosen.Contains("errors"), File.Exists(errors))
        Next
    End Sub

End Class
