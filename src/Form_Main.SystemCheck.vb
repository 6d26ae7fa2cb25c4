Imports System.IO
Imports System.Threading
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Private Sub BackgroundWorker_CheckSystem_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_CheckSystem.DoWork
    'on first run, this will test many different things and build global variables
    '   Nothing can continue until this runs and all system tests pass
    '   Each time the utility runs, all tests need to be run because each run should start out fresh

        'Variable declaration
        Dim Temp_Product_FE, Temp_Product_RE, Temp_Product_TRE As Boolean
        Dim Temp_Product_FAWeb, Temp_Product_NC, Temp_Product_RE_Anywhere, Temp_Product_eReq, Temp_Product_BBNC, Temp_OCC_Detected As Boolean
        Temp_Product_FAWeb = False
        Temp_Product_NC = False
        Temp_Product_RE_Anywhere = False
        Temp_Product_eReq = False
        Temp_Product_BBNC = False
        Temp_OCC_Detected = False

        Dim Temp_REG_Version_String, Temp_WebClient_Location_Discovered, Temp_MetabaseLine, Temp_Site_Location_Discovered As String
        Temp_REG_Version_String = ""
        Temp_MetabaseLine = ""
        Temp_Site_Location_Discovered = ""
        Temp_WebClient_Location_Discovered = ""

        'Set default value of global variables
        gvInstallPath_FE = ""
        ' gvOS_64bit and gvOS_W2K8 are not reset here, because they arrive holding the installer's
        ' override choice.
        gvInstallPath_RE = ""
        gvInstallPath_TRE = ""
        gvInstallPath_FAWeb = ""
        gvInstallPath_FAWebClassDocs = ""
        gvInstallPath_NC = ""
        gvInstallPath_REWeb = ""
        gvInstallPath_eReq = ""
        gvInstallPath_BBWebClient = ""
        gvInstallPath_BBNC_BBNCService = ""
        gvInstallPath_BBNC_NetCommunity = ""
        gvInstallPath_BBNC_PluginService = ""
        gvInstallPath_BBNC_RE7Service = ""
        gvInstallPath_WebProdTemp = ""
        gvInstallVersion_FAWeb = ""
        gvInstallVersion_NC = ""
        gvInstallVersion_BBNC = ""
        gvMachineName = ""
        gvIUSR = ""
        gvOCCInstalled = False
        ' Nothing later in this run sets gvErrorsEncountered back to False, so one fatal step
        ' marks the whole check as failed.
        gvErrorsEncountered = False

        'start system check
        gvStatusText = "::SYSTEM CHECK STARTING"
        ' Each report carries the whole log so far as UserState, not just the new lines. Each step
        ' uses a fixed percentage.
        BackgroundWorker_CheckSystem.ReportProgress(10, gvStatusText)

        'create a test connection to the registry
        gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Attempting a connection to Windows' registry..."
        BackgroundWorker_CheckSystem.ReportProgress(15, gvStatusText)
        ' GetValue returns Nothing when the key is missing, and VB's = treats Nothing and ""
        ' alike. So an absent key and an empty value both land in the error branch. The check
        ' still carries on after a failure here.
        Temp_REG_Version_String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", Nothing)
        If Temp_REG_Version_String = "" Then
            gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Connection failed. Could not access registry ***"
            gvErrorsEncountered = True
        Else
            gvStatusText = gvStatusText & vbCrLf & vbTab & "Connection Successful"
        End If

        BackgroundWorker_CheckSystem.ReportProgress(20, gvStatusText)

        'get the current operating system
        gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Verifying / detecting operating system details..."
        BackgroundWorker_CheckSystem.ReportProgress(25, gvStatusText)

        'detect if 64-bit - allow the user to force a 64-bit detection in case
        If gvOS_64bit Then
            gvStatusText = gvStatusText & vbCrLf & vbTab & "Operating system forced as 64-bit by user (detection override)"
        Else
            ' The Wow6432Node branch exists only on 64-bit Windows, so a CurrentVersion value
            ' under it is taken as proof of 64-bit. A missing key returns Nothing, which VB's
            ' string comparison treats as equal to "".
            Temp_REG_Version_String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", Nothing)
            If Temp_REG_Version_String = "" Then
                'if Wow6432Node\Microsoft\Windows NT\CurrentVersion doesn't exist, then not a 64-bit machine
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] Operating system detected as 32-bit"
            Else
                'is a 64-bit machine
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] Operating system detected as 64-bit"
                ' gvOS_64bit holds both the installer's override and the detection result, and
                ' every later registry and Program Files choice reads it. Nothing in this method
                ' sets it back to False.
                gvOS_64bit = True
            End If
        End If

        BackgroundWorker_CheckSystem.ReportProgress(30, gvStatusText)

        'detect the OS version
        If gvOS_W2K8 Then
            gvStatusText = gvStatusText & vbCrLf & vbTab & "Operating system forced as Windows Server 2K8+ by user (detection override)"
        Else
            Dim Temp_OSVersion As String = ""
            ' CurrentVersion is read again because Temp_REG_Version_String may now hold the
            ' Wow6432Node value, or nothing at all if 64-bit was forced.
            Temp_REG_Version_String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", Nothing)
            ' Any value not listed, Nothing included, falls to Case Else. That is fatal unless the
            ' installer forces 2008 or later.
            Select Case Temp_REG_Version_String
                Case Is = "5.0"
                    Temp_OSVersion = "Windows Server 2000"
                    gvOS_W2K = True
                Case Is = "5.1"
                    Temp_OSVersion = "Windows XP"
                    gvOS_WXP = True
                Case Is = "5.2"
                    Temp_OSVersion = "Windows Server 2003"
                Case Is = "6.0"
                    'either server 2008 or Windows Vista
                    Temp_REG_Version_String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", Nothing)
                    'look for 2008 as part of the Product Name
                    If InStr(Temp_REG_Version_String, "2008") <> 0 Then
                        'Server OS
                        Temp_OSVersion = "Windows Server 2008"
                        gvOS_W2K8 = True
                    Else
                        ' A ProductName that is missing or lacks 2008 lands here, since InStr
                        ' gives 0 for both. gvOS_W2K8 stays False, so Vista takes the IUSR_
                        ' account search below.
                        Temp_OSVersion = "Windows Vista"
                    End If
                Case Is = "6.1"
                    'either server 2008 R2 or Windows 7
                    Temp_REG_Version_String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", Nothing)
                    'look for 2008 as part of the Product Name
                    If InStr(Temp_REG_Version_String, "2008") <> 0 Then
                        Temp_OSVersion = "Windows Server 2008 R2"
                    Else
                        Temp_OSVersion = "Windows 7"
                    End If
                    ' For 6.1 the flag is set whether or not the name says 2008 R2, so Windows 7
                    ' also gets the plain IUSR account name below.
                    gvOS_W2K8 = True
                Case Is = "6.2"
                    'either server 2012 or Windows 8
                    Temp_REG_Version_String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion", "ProductName", Nothing)
                    'look for 2012 as part of the Product Name
                    If InStr(Temp_REG_Version_String, "2012") <> 0 Then
                        Temp_OSVersion = "Windows Server 2012"
                    Else
                        Temp_OSVersion = "Windows 8"
                    End If
                    ' The same applies to 6.2, where Windows 8 and Server 2012 both set gvOS_W2K8.
                    gvOS_W2K8 = True
                Case Else
                    Temp_OSVersion = "<unknown>"
            End Select

            If Temp_OSVersion = "<unknown>" Then
                ' The message names the override because it is the only way past this check on a
                ' version the list does not know.
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Operating system version could not be detected. To proceed, go back and select the option to force OS version to be Windows Server 2008 or later ***"
                gvErrorsEncountered = True
            Else
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] Operating system detected as " & Temp_OSVersion
            End If

        End If

        BackgroundWorker_CheckSystem.ReportProgress(40, gvStatusText)

        'Find out the Program Files path
        gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Retrieving system information and folder locations..."
        BackgroundWorker_CheckSystem.ReportProgress(45, gvStatusText)

        Try
            'detect and set various folder locations
            If gvOS_64bit Then
                'on a 64-bit machine, program files is x86
                gvProgramFilesDir = Environment.GetEnvironmentVariable("ProgramFiles(x86)")
                ' On 64-bit Windows the x86 folders are used, matching the Wow6432Node registry
                ' keys that are read for 64-bit below.
                gvCommonFilesDir = Environment.GetEnvironmentVariable("CommonProgramFiles(x86)")
            Else
                gvProgramFilesDir = Environment.GetEnvironmentVariable("ProgramFiles")
                gvCommonFilesDir = Environment.GetEnvironmentVariable("CommonProgramFiles") ' other variables also available if needed at a later date (like drive path)
            End If
            gvWinDir = Environment.GetEnvironmentVariable("WinDir")
            gvTempDir = Environment.GetEnvironmentVariable("Temp")
            gvMachineName = Environment.GetEnvironmentVariable("ComputerName")

            'trim trailing backslash, error if no location returned
            gvProgramFilesDir = TrimTrailingBackslash(gvProgramFilesDir)
            gvCommonFilesDir = TrimTrailingBackslash(gvCommonFilesDir)
            gvWinDir = TrimTrailingBackslash(gvWinDir)
            gvTempDir = TrimTrailingBackslash(gvTempDir)
            ' Each missing location is logged and flagged separately, so one run reports every gap
            ' instead of stopping at the first.
            If gvProgramFilesDir = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Program Files location not found ***"
                gvErrorsEncountered = True
            Else
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[ENV] Program Files located at " & gvProgramFilesDir
            End If
            If gvCommonFilesDir = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Common Files location not found ***"
                gvErrorsEncountered = True
            Else
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[ENV] Common Files located at " & gvCommonFilesDir
            End If
            If gvWinDir = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: System Root location not found ***"
                gvErrorsEncountered = True
            Else
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[ENV] System Root located at " & gvWinDir
            End If
            If gvTempDir = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Local User Temp location not found ***"
                gvErrorsEncountered = True
            Else
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[ENV] Local User Temp located at " & gvTempDir
            End If
            If gvMachineName = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Computer name not detected ***"
                gvErrorsEncountered = True
                Exit Try
            Else
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[ENV] Computer name is " & gvMachineName
            End If
        Catch ex As Exception
            gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to retrieve one or more system folder locations ***"
            gvErrorsEncountered = True
            Exit Try
        End Try

        'get important registry values
        '   get install location(s) for requested product
        '   detects which product is installed
        BackgroundWorker_CheckSystem.ReportProgress(50, gvStatusText)
        gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Verifying selected Eltelix product(s) are installed..."
        BackgroundWorker_CheckSystem.ReportProgress(51, gvStatusText)

        ' START FINANCIAL / EDUCATION EDGE

        If gvProduct_FE Or gvProduct_FAWeb Or gvProduct_NC Or gvProduct_eReq Then
            ' The Financial / Education Edge is also looked up when FAWeb, NetClassroom or
            ' eRequisitions is selected. Only Temp_Product_FE is set here. It later decides
            ' whether the FE path is read and counts toward the any-product check.
            Temp_Product_FE = CheckInstalledProducts(gvGUID_FE1, "The Financial / Education Edge")
            If Not Temp_Product_FE Then Temp_Product_FE = CheckInstalledProducts(gvGUID_FE2, "The Financial / Education Edge")
        End If

        ' START RAISER'S EDGE

        If gvProduct_RE Or gvProduct_REWeb Or gvProduct_BBNC Then
            ' With NetCommunity selected but not The Raiser's Edge, RE is looked up only if
            ' RE7Service has a SystemPath. Otherwise Temp_Product_RE stays False and no RE path is
            ' read.
            If gvProduct_BBNC And Not gvProduct_RE Then
                'if BBNC and no RE, search for just RE7Service
                If gvOS_64bit Then
                    gvInstallPath_BBNC_RE7Service = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\RE7Service", "SystemPath", Nothing)
                Else
                    gvInstallPath_BBNC_RE7Service = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\RE7Service", "SystemPath", Nothing)
                End If
                'if RE7Service detected, search for RE series products
                If gvInstallPath_BBNC_RE7Service <> "" Then
                    ' An absent RE7Service key gives Nothing, which compares equal to "", so this
                    ' lookup is skipped.
                    Temp_Product_RE = CheckInstalledProducts(gvGUID_RE, "The Raiser's Edge")
                End If
            Else
                Temp_Product_RE = CheckInstalledProducts(gvGUID_RE, "The Raiser's Edge")
            End If
        End If

        ' START RESEARCHER'S EDGE

        If gvProduct_TRE Then
            Temp_Product_TRE = CheckInstalledProducts(gvGUID_TRE, "The Researcher's Edge")
        End If

        ' START FAWEB

        If gvProduct_FAWeb Then
            'check for FAWeb
            Temp_Product_FAWeb = CheckInstalledProducts(gvGUID_FAWeb, "Faculty Access for the Web")
        End If

        ' START NETCLASSROOM

        If gvProduct_NC Then
            'check for NetClassroom
            Temp_Product_NC = CheckInstalledProducts(gvGUID_NC, "NetClassroom")
        End If

        ' START RE ANYWHERE

        If gvProduct_REWeb Then
            'check for RE Web
            Temp_Product_RE_Anywhere = CheckInstalledProducts(gvGUID_REWeb, "RE:Anywhere")
        End If

        ' START eREQ

        If gvProduct_eReq Then
            'check for eRequisitions
            Temp_Product_eReq = CheckInstalledProducts(gvGUID_eReq, "eRequitions")
        End If

        ' START BBNC

        If gvProduct_BBNC Then
            'check for BBNC
            Temp_Product_BBNC = CheckInstalledProducts(gvGUID_BBNC1, "NetCommunity")
            'GUID changes depending on the version of BBNC installed - 3.0 has 1 GUID, 3.15 / 3.17 have another one
            If Not Temp_Product_BBNC Then Temp_Product_BBNC = CheckInstalledProducts(gvGUID_BBNC2, "NetCommunity")


            'special check for OCC subset of BBNC
            If gvOS_64bit Then
                ' Temp_REG_Version_String is reused here to hold the uninstall key prefix, not a
                ' version.
                Temp_REG_Version_String = gvInstallRegistryLocationx64
            Else
                Temp_REG_Version_String = gvInstallRegistryLocationx86
            End If
            Dim Temp_RegistryValue As Object = My.Computer.Registry.GetValue(Temp_REG_Version_String & gvGUID_OCC, "DisplayName", Nothing)
            ' Temp_RegistryValue is an Object, so this comparison is late bound. An absent key
            ' gives Nothing, which counts as equal to "" and leaves OCC undetected.
            If Temp_RegistryValue <> "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] Online Campus Community has been detected and appears to be installed"
                gvOCCInstalled = True
                ' When OCC is found and FE was not selected, FE is looked up so its path is read
                ' below. If FE was already checked through FAWeb, NetClassroom or eRequisitions,
                ' this second check replaces that result.
                If Not gvProduct_FE Then Temp_Product_FE = CheckInstalledProducts(gvGUID_FE1, "The Financial / Education Edge")
                If Not (gvProduct_FE Or Temp_Product_FE) Then Temp_Product_FE = CheckInstalledProducts(gvGUID_FE2, "The Financial / Education Edge")
            End If

        End If

        ' END GET INSTALLATION DETAILS FOR PRODUCT(S)

        BackgroundWorker_CheckSystem.ReportProgress(60, gvStatusText)

        'now go get important install paths for various installed products
        gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Retrieving installation details for selected/installed Eltelix product(s)..."

        'FE / EE
        If Temp_Product_FE Then
            'decide if OS if 32/64 bit and get Program Path from registry
            If gvOS_64bit Then
                gvInstallPath_FE = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\AFNINI\The Financial Edge\General", "SystemPath", Nothing)
            Else
                gvInstallPath_FE = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\AFNINI\The Financial Edge\General", "SystemPath", Nothing)
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_FE = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for The Financial Edge ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_FE = TrimTrailingBackslash(gvInstallPath_FE)
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] The Financial Edge was detected at location " & gvInstallPath_FE
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(65, gvStatusText)

        'RE
        If Temp_Product_RE Then
            'decide if OS if 32/64 bit and get Program Path from registry
            If gvOS_64bit Then
                gvInstallPath_RE = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\REINI\The Raiser's Edge 7\General", "SystemPath", Nothing)
            Else
                gvInstallPath_RE = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\REINI\The Raiser's Edge 7\General", "SystemPath", Nothing)
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_RE = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for The Raiser's Edge ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_RE = TrimTrailingBackslash(gvInstallPath_RE)
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] The Raiser's Edge was detected at location " & gvInstallPath_RE
            End If

        End If
        BackgroundWorker_CheckSystem.ReportProgress(70, gvStatusText)

        'TRE
        If Temp_Product_TRE Then
            'decide if OS if 32/64 bit and get Program Path from registry
            If gvOS_64bit Then
                ' The Researcher's Edge path comes from InstallLocation in its uninstall entry,
                ' not from a product key as for FE and RE.
                gvInstallPath_TRE = My.Computer.Registry.GetValue(gvInstallRegistryLocationx64 & gvGUID_TRE, "InstallLocation", Nothing)
            Else
                gvInstallPath_TRE = My.Computer.Registry.GetValue(gvInstallRegistryLocationx86 & gvGUID_TRE, "InstallLocation", Nothing)
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_TRE = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for The Researcher's Edge ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_TRE = TrimTrailingBackslash(gvInstallPath_TRE)
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] The Researcher's Edge was detected at location " & gvInstallPath_TRE
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(75, gvStatusText)

        'FAWeb
        If Temp_Product_FAWeb Then
            'if gvIISOverride is true, require manual selection of folder path
            If gvIISOverride = False Then
                'get the location where the virtual directory exists via WMI before trying to detect XML form
                Dim temp_Location_WMI As String = "."
                Dim temp_ObjWMILocator, temp_ColItems, temp_ObjWMIService, temp_ObjItem As Object
                Try
                    'begin WMI query
                    temp_ObjWMILocator = CreateObject("WbemScripting.SWbemLocator")
                    ' root/MicrosoftIISv2 is the IIS 6 WMI provider. Where it is not present,
                    ' ConnectServer throws and the Catch clears both paths so the MetaBase.xml
                    ' search runs. All calls here are late bound on COM objects, so a failing
                    ' member call also ends up in the Catch.
                    temp_ObjWMIService = temp_ObjWMILocator.ConnectServer(temp_Location_WMI, "root/MicrosoftIISv2")
                    ' This pattern has wildcards on both sides, while the NetClassroom,
                    ' RE:Anywhere and eRequisitions queries match only a name suffix.
                    temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT Path FROM IIsWebVirtualDirSetting WHERE Name LIKE '%FAWeb7%'")
                    For Each temp_ObjItem In temp_ColItems
                        gvInstallPath_FAWeb = temp_ObjItem.PATH
                    Next
                    'get web client too
                    temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT Path FROM IIsWebVirtualDirSetting WHERE Name LIKE '%BBWebClient%'")
                    For Each temp_ObjItem In temp_ColItems
                        gvInstallPath_BBWebClient = temp_ObjItem.PATH
                    Next
                    ' This is set even when the query returned no rows. In that case the
                    ' MetaBase.xml search or the manual prompt overwrites the tag. If several
                    ' virtual directories match, the last one returned wins.
                    Temp_Site_Location_Discovered = "[WMI]"
                    Temp_WebClient_Location_Discovered = "[WMI]"
                Catch ex As Exception
                    ' BBWebClient is cleared as well, so a half-finished WMI result is never kept.
                    ' The MetaBase.xml search runs only when the FAWeb path is empty. If FAWeb was
                    ' found but BBWebClient was not, BBWebClient is left for the prompt after the
                    ' NetClassroom section.
                    gvInstallPath_FAWeb = ""
                    gvInstallPath_BBWebClient = ""
                End Try

                'if WMI location fails, then there is probably a 64-bit problem, try to find in metabase.xml
                If gvInstallPath_FAWeb = "" Then
                    ' This runs only when WMI gave no FAWeb path. The file is scanned line by line
                    ' rather than parsed as XML.
                    Try
                        Dim objReader As StreamReader

                        'open file
                        objReader = New StreamReader(gvWinDir & "\System32\Inetsrv\MetaBase.xml")

                        'begin looking for line
                        While objReader.EndOfStream = False
                            ' Worked example: for the text Path="C:\Web\FAWeb7", IndexOf finds
                            ' Path=" and adding 6 skips those six characters, so Strings.Right
                            ' keeps C:\Web\FAWeb7" with its quote. Its last 8 characters are
                            ' \FAWeb7", so the line is accepted, and Strings.Left drops the quote
                            ' to give C:\Web\FAWeb7. Path="C:\Web\FAWeb7\" passes too, and its
                            ' backslash is trimmed with the others below. Any text after the closing
                            ' quote makes the end test fail and the line is ignored. Each accepted
                            ' line overwrites the path, so the last match in the file wins.
                            Temp_MetabaseLine = objReader.ReadLine()

                            'look for IIsWebVirtualDir location
                            If InStr(Temp_MetabaseLine, "Path=") Then
                                ' does line contain the file location for Faculty Access for the Web?
                                If InStr(Temp_MetabaseLine, "FAWeb7") Then
                                    'isolate text on line that contains path
                                    'IIsWebVirtualDir Location="/LM/W3SVC/2/ROOT/FAWeb7" Path="C:\Program Files (x86)\Eltelix\FAWeb7\"
                                    'cut everything left of Path=" and the "
                                    Temp_MetabaseLine = Strings.Right(Temp_MetabaseLine, Temp_MetabaseLine.Length - (Temp_MetabaseLine.IndexOf("Path=""") + 6))
                                    'does the end of the remaining text end with "\FAWeb7"? if no, something may have changed in future version of FAWeb
                                    If Strings.Right(Temp_MetabaseLine, 8) = "\FAWeb7""" Or Strings.Right(Temp_MetabaseLine, 9) = "\FAWeb7\""" Then
                                        'cut the trailing quote
                                        gvInstallPath_FAWeb = Strings.Left(Temp_MetabaseLine, Temp_MetabaseLine.Length - 1)
                                    End If
                                    'get BBWebClient too
                                ElseIf InStr(Temp_MetabaseLine, "BBWebClient") Then
                                    ' This is the same cut as for FAWeb7, and 13 is the length of
                                    ' \BBWebClient" with its closing quote. A line that names both
                                    ' FAWeb7 and BBWebClient is handled only by the FAWeb7 branch.
                                    Temp_MetabaseLine = Strings.Right(Temp_MetabaseLine, Temp_MetabaseLine.Length - (Temp_MetabaseLine.IndexOf("Path=""") + 6))
                                    If Strings.Right(Temp_MetabaseLine, 13) = "\BBWebClient""" Or Strings.Right(Temp_MetabaseLine, 14) = "\BBWebClient\""" Then
                                        gvInstallPath_BBWebClient = Strings.Left(Temp_MetabaseLine, Temp_MetabaseLine.Length - 1)
                                        ' This is kept apart from Temp_Site_Location_Discovered
                                        ' because the two paths can be found by different routes.
                                        Temp_WebClient_Location_Discovered = "[MET]"
                                    End If
                                End If
                            End If
                        End While

                        'close file
                        objReader.Close()

                        ' This is set once the file has been read to the end, whether or not any
                        ' line matched. If nothing matched, the manual prompt below replaces it
                        ' with [MAN].
                        Temp_Site_Location_Discovered = "[MET]"
                    Catch ex As Exception
                        'clear things just in case
                        gvInstallPath_FAWeb = ""
                        gvInstallPath_BBWebClient = ""
                    End Try
                End If
            End If

            'if gvInstallPath is still nothing, major problem. Repeat and force manual identification; do NOT abort trying
            If gvInstallPath_FAWeb = "" Then
                'change the description of the FolderBrowserDialog
                FolderBrowserDialog_WebProducts.Description = "Please navigate to the ""FAWeb7"" directory. This is the folder where Faculty Access for the Web is installed to."

                'open a new thread for the FolderBrowserDialog
                Dim FolderPromptThread As New Threading.Thread(AddressOf ThreadProc)
                ' A FolderBrowserDialog needs a single-threaded apartment, and this
                ' BackgroundWorker runs on a pool thread whose apartment cannot be changed, so the
                ' prompt gets its own STA thread. SetApartmentState must come before Start,
                ' because calling it on a started thread throws.
                FolderPromptThread.SetApartmentState(Threading.ApartmentState.STA)
                FolderPromptThread.Start()

                'wait for the thread to complete
                While FolderPromptThread.ThreadState = ThreadState.Running
                    ' This polls every 500 ms until the prompt thread leaves the Running state,
                    ' which blocks the worker, so no progress is reported while the installer
                    ' browses. The chosen folder is then read from gvInstallPath_WebProdTemp,
                    ' which every prompt in this method shares.
                    Thread.Sleep(500)
                End While

                'set global variable here
                gvInstallPath_FAWeb = gvInstallPath_WebProdTemp

                'set value for locating value
                Temp_Site_Location_Discovered = "[MAN]"
            End If

            'decide if OS if 32/64 bit and get Class Documents location from registry
            If gvOS_64bit Then
                gvInstallPath_FAWebClassDocs = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\FAWeb7", "ClassDocsPath", Nothing)
                ' This keeps the first four characters of DisplayVersion, so 7.83.1 gives 7.83.
                ' The value is only used in the status text.
                gvInstallVersion_FAWeb = Mid(My.Computer.Registry.GetValue(gvInstallRegistryLocationx64 & gvGUID_FAWeb, "DisplayVersion", Nothing), 1, 4)
            Else
                gvInstallPath_FAWebClassDocs = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\FAWeb7", "ClassDocsPath", Nothing)
                gvInstallVersion_FAWeb = Mid(My.Computer.Registry.GetValue(gvInstallRegistryLocationx86 & gvGUID_FAWeb, "DisplayVersion", Nothing), 1, 4)
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_FAWeb = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for Faculty Access for the Web ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_FAWeb = TrimTrailingBackslash(gvInstallPath_FAWeb)
                gvStatusText = gvStatusText & vbCrLf & vbTab & Temp_Site_Location_Discovered & " Faculty Access for the Web (" & gvInstallVersion_FAWeb & ") was detected at location " & gvInstallPath_FAWeb
            End If

            'for Class Documents folder
            If gvInstallPath_FAWebClassDocs = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect location for Faculty Access for the Web ""Class Documents"" folder ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_FAWebClassDocs = TrimTrailingBackslash(gvInstallPath_FAWebClassDocs)
                gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] Faculty Access for the Web ""Class Documents"" folder was detected at location " & gvInstallPath_FAWebClassDocs
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(80, gvStatusText)

        'NetClassroom
        If Temp_Product_NC Then
            'get install path via WMI, falling back to MetaBase.xml
            '   NC6 / NC7 = <IIsWebVirtualDir Location="/LM/W3SVC/1573148298/ROOT/NC7" Path="C:\Program Files (x86)\Eltelix\NCProducts\NC7\">
            '   NC6.1 = <IIsWebVirtualDir Location="/LM/W3SVC/548421848/ROOT/NC" Path="C:\Program Files\NetClassroom\">
            'if gvIISOverride is true, require manual selection of folder path
            If gvIISOverride = False Then
                'get the location where the virtual directory exists via WMI before trying to detect XML form
                Dim temp_Location_WMI As String = "."
                Dim temp_ObjWMILocator, temp_ColItems, temp_ObjWMIService, temp_ObjItem As Object
                Try
                    'begin WMI query
                    temp_ObjWMILocator = CreateObject("WbemScripting.SWbemLocator")
                    temp_ObjWMIService = temp_ObjWMILocator.ConnectServer(temp_Location_WMI, "root/MicrosoftIISv2")
                    ' Only a name ending in NetClassroom7 matches here, while the MetaBase.xml
                    ' search below accepts a path ending in \NC7.
                    temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT Path FROM IIsWebVirtualDirSetting WHERE Name LIKE '%NetClassroom7'")
                    For Each temp_ObjItem In temp_ColItems
                        gvInstallPath_NC = temp_ObjItem.PATH
                    Next
                    'get web client too
                    temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT Path FROM IIsWebVirtualDirSetting WHERE Name LIKE '%BBWebClient'")
                    For Each temp_ObjItem In temp_ColItems
                        gvInstallPath_BBWebClient = temp_ObjItem.PATH
                    Next
                    Temp_Site_Location_Discovered = "[WMI]"
                    Temp_WebClient_Location_Discovered = "[WMI]"
                Catch ex As Exception
                    ' This Catch also clears a BBWebClient path already found in the FAWeb
                    ' section, since both sections write the same global.
                    gvInstallPath_NC = ""
                    gvInstallPath_BBWebClient = ""
                End Try

                'if still Nothing, maybe 64-bit problem
                If gvInstallPath_NC = "" Then

                    Try
                        Dim objReader As StreamReader

                        'open file
                        objReader = New StreamReader(gvWinDir & "\System32\Inetsrv\MetaBase.xml")

                        'begin looking for line
                        While objReader.EndOfStream = False
                            Temp_MetabaseLine = objReader.ReadLine()

                            'look for IIsWebVirtualDir location
                            If InStr(Temp_MetabaseLine, "Path=") Then
                                'does line contain the file location for NetClassroom?
                                If InStr(Temp_MetabaseLine, "NC7") Then
                                    'isolate text on line that contains path
                                    'cut everything left of Path=" and the "
                                    Temp_MetabaseLine = Strings.Right(Temp_MetabaseLine, Temp_MetabaseLine.Length - (Temp_MetabaseLine.IndexOf("Path=""") + 6))
                                    'does the end of the remaining text end with "\NC7"?
                                    If Strings.Right(Temp_MetabaseLine, 5) = "\NC7""" Or Strings.Right(Temp_MetabaseLine, 6) = "\NC7\""" Then
                                        ' 5 is the length of \NC7" with its closing quote, and
                                        ' Strings.Left drops that quote as in the FAWeb parse.
                                        gvInstallPath_NC = Strings.Left(Temp_MetabaseLine, Temp_MetabaseLine.Length - 1)
                                    End If
                                ElseIf InStr(Temp_MetabaseLine, "BBWebClient") Then
                                    'get BBWebClient too
                                    Temp_MetabaseLine = Strings.Right(Temp_MetabaseLine, Temp_MetabaseLine.Length - (Temp_MetabaseLine.IndexOf("Path=""") + 6))
                                    If Strings.Right(Temp_MetabaseLine, 13) = "\BBWebClient""" Or Strings.Right(Temp_MetabaseLine, 14) = "\BBWebClient\""" Then
                                        gvInstallPath_BBWebClient = Strings.Left(Temp_MetabaseLine, Temp_MetabaseLine.Length - 1)
                                        Temp_WebClient_Location_Discovered = "[MET]"
                                    End If
                                End If
                            End If
                        End While

                        'close file
                        objReader.Close()

                        Temp_Site_Location_Discovered = "[MET]"
                    Catch ex As Exception
                        'clear things just in case
                        gvInstallPath_NC = ""
                        gvInstallPath_BBWebClient = ""
                    End Try
                End If
            End If

            'if gvInstallPath is still nothing, major problem. Repeat and force manual identification; do NOT abort trying
            If gvInstallPath_NC = "" Then
                'change the description of the FolderBrowserDialog
                FolderBrowserDialog_WebProducts.Description = "Please navigate to the ""NC7"" directory. This is the folder where NetClassroom is installed to."

                'open a new thread for the FolderBrowserDialog
                Dim FolderPromptThread As New Threading.Thread(AddressOf ThreadProc)
                FolderPromptThread.SetApartmentState(Threading.ApartmentState.STA)
                FolderPromptThread.Start()

                'wait for the thread to complete
                While FolderPromptThread.ThreadState = ThreadState.Running
                    Thread.Sleep(500)
                End While

                'set global variable here
                gvInstallPath_NC = gvInstallPath_WebProdTemp

                'set value for locating value
                Temp_Site_Location_Discovered = "[MAN]"
            End If

            ' This is True when the FAWeb section did not already supply the Class Documents path,
            ' so NetClassroom reads that path itself. Here a missing path is reported as
            ' non-fatal, while the FAWeb section treats the same gap as fatal.
            Dim Temp_NC_Reads_Class_Docs As Boolean = False
            'decide if OS if 32/64 bit and get Class Documents / Dropbox location from registry
            If gvOS_64bit Then
                'class docs
                If gvInstallPath_FAWebClassDocs = "" Then
                    Temp_NC_Reads_Class_Docs = True
                    ' This is read only when the FAWeb section left the Class Documents path
                    ' empty.
                    gvInstallPath_FAWebClassDocs = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\FAWeb7", "ClassDocsPath", Nothing)
                End If
                ' Mid keeps the first four characters of DisplayVersion, so 7.83.1 becomes 7.83.
                ' The Dropbox check below compares against exactly those four characters.
                gvInstallVersion_NC = Mid(My.Computer.Registry.GetValue(gvInstallRegistryLocationx64 & gvGUID_NC, "DisplayVersion", Nothing), 1, 4)
                ' The Dropbox path is read for every NetClassroom version but is only reported
                ' below for versions starting 7.83.
                gvInstallPath_NCDropbox = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\NetClassroom7", "AssignmentDropboxPath", Nothing)
            Else
                'class docs
                If gvInstallPath_FAWebClassDocs = "" Then
                    Temp_NC_Reads_Class_Docs = True
                    gvInstallPath_FAWebClassDocs = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\FAWeb7", "ClassDocsPath", Nothing)
                End If
                gvInstallVersion_NC = Mid(My.Computer.Registry.GetValue(gvInstallRegistryLocationx86 & gvGUID_NC, "DisplayVersion", Nothing), 1, 4)
                gvInstallPath_NCDropbox = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\NetClassroom7", "AssignmentDropboxPath", Nothing)
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_NC = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for NetClassroom ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_NC = TrimTrailingBackslash(gvInstallPath_NC)
                gvStatusText = gvStatusText & vbCrLf & vbTab & Temp_Site_Location_Discovered & " NetClassroom (" & gvInstallVersion_NC & ") was detected at location " & gvInstallPath_NC
            End If

            'error checking for ClassDocs is noncritical; don't make a fatal error over this, but make a very visible note (asterisks)
            If Temp_NC_Reads_Class_Docs Then
                If gvInstallPath_FAWebClassDocs = "" Then
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Non-Fatal Error: Unable to detect location for the Faculty Access for the Web ""Class Documents"" folder. Utility will continue, but permissions to that location may need to be manually set. ***"
                Else
                    gvInstallPath_FAWebClassDocs = TrimTrailingBackslash(gvInstallPath_FAWebClassDocs)
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] The Faculty Access for the Web ""Class Documents"" folder was detected at location " & gvInstallPath_FAWebClassDocs
                End If
            End If


            'error checking for NC 7.83 Dropbox location is noncritical; don't make a fatal error over this, but make a very visible note (asterisks)
            If Mid(gvInstallVersion_NC, 1, 4) = "7.83" Then
                ' Only versions whose first four characters are 7.83 get this check. For any other
                ' version the Dropbox path plays no part here.
                If gvInstallPath_NCDropbox = "" Then
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Non-Fatal Error: Unable to detect location for the NetClassroom ""Assignment Dropbox"" folder. Utility will continue, but permissions to that location may need to be manually set. ***"
                Else
                    gvInstallPath_NCDropbox = TrimTrailingBackslash(gvInstallPath_NCDropbox)
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] The NetClassroom ""Assignment Dropbox"" folder was detected at location " & gvInstallPath_NCDropbox
                End If
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(85, gvStatusText)

        'go get BBWebClient for FAWeb and NetClassroom
        If Temp_Product_FAWeb Or Temp_Product_NC Then
            ' This is reached when FAWeb or NetClassroom was found but the automatic lookups left
            ' BBWebClient empty. An empty result after the prompt is fatal.
            If gvInstallPath_BBWebClient = "" Then
                'change the description of the FolderBrowserDialog
                FolderBrowserDialog_WebProducts.Description = "Please navigate to the ""BBWebClient"" directory. This is the folder used by Faculty Access for the Web and/or NetClassroom."

                'open a new thread for the FolderBrowserDialog
                Dim FolderPromptThread As New Threading.Thread(AddressOf ThreadProc)
                FolderPromptThread.SetApartmentState(Threading.ApartmentState.STA)
                FolderPromptThread.Start()

                'wait for the thread to complete
                While FolderPromptThread.ThreadState = ThreadState.Running
                    Thread.Sleep(500)
                End While

                'set global variable here
                gvInstallPath_BBWebClient = gvInstallPath_WebProdTemp

                'set value for locating value
                Temp_WebClient_Location_Discovered = "[MAN]"
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_BBWebClient = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for BBWebClient ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_BBWebClient = TrimTrailingBackslash(gvInstallPath_BBWebClient)
                gvStatusText = gvStatusText & vbCrLf & vbTab & Temp_WebClient_Location_Discovered & " BBWebClient was detected at location " & gvInstallPath_BBWebClient
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(87, gvStatusText)

        'RE:Anywhere
        If Temp_Product_RE_Anywhere Then
            'if gvIISOverride is true, require manual selection of folder path
            If gvIISOverride = False Then
                BackgroundWorker_CheckSystem.ReportProgress(87, gvStatusText)
                'Do WMI Query for RE:Anywhere REWeb70
                Dim temp_Location_WMI As String = "."
                Dim temp_ObjWMILocator, temp_ColItems, temp_ObjWMIService, temp_ObjItem As Object
                Try
                    'begin WMI query
                    temp_ObjWMILocator = CreateObject("WbemScripting.SWbemLocator")
                    temp_ObjWMIService = temp_ObjWMILocator.ConnectServer(temp_Location_WMI, "root/MicrosoftIISv2")
                    temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT Path FROM IIsWebVirtualDirSetting WHERE Name LIKE '%REWeb70'")
                    For Each temp_ObjItem In temp_ColItems
                        gvInstallPath_REWeb = temp_ObjItem.PATH
                    Next
                    Temp_Site_Location_Discovered = "[WMI]"
                Catch ex As Exception
                    gvInstallPath_REWeb = ""
                End Try

                If gvInstallPath_REWeb = "" Then
                    'if WMI location fails, try to find in metabase.xml
                    Try
                        Dim objReader As StreamReader

                        'open file
                        objReader = New StreamReader(gvWinDir & "\System32\Inetsrv\MetaBase.xml")

                        'begin looking for line
                        While objReader.EndOfStream = False
                            Temp_MetabaseLine = objReader.ReadLine()

                            'look for IIsWebVirtualDir location
                            If InStr(Temp_MetabaseLine, "Path=") Then
                                ' does line contain the file location for RE:Anywhere?
                                If InStr(Temp_MetabaseLine, "REWeb70") Then
                                    'isolate text on line that contains path
                                    'cut everything left of Path=" and the "
                                    Temp_MetabaseLine = Strings.Right(Temp_MetabaseLine, Temp_MetabaseLine.Length - (Temp_MetabaseLine.IndexOf("Path=""") + 6))
                                    'does the end of the remaining text end with "\REWeb70"?
                                    If Strings.Right(Temp_MetabaseLine, 9) = "\REWeb70""" Or Strings.Right(Temp_MetabaseLine, 10) = "\REWeb70\""" Then
                                        ' 9 is the length of \REWeb70" with its closing quote.
                                        gvInstallPath_REWeb = Strings.Left(Temp_MetabaseLine, Temp_MetabaseLine.Length - 1)
                                    End If
                                End If
                            End If
                        End While

                        'close file
                        objReader.Close()

                        Temp_Site_Location_Discovered = "[MET]"
                    Catch ex As Exception
                        'clear things just in case
                        gvInstallPath_REWeb = ""
                    End Try
                End If
            End If
            ' This is also reached whenever gvIISOverride is True, because the WMI and
            ' MetaBase.xml lookups are skipped then.
            If gvInstallPath_REWeb = "" Then
                'change the description of the FolderBrowserDialog
                FolderBrowserDialog_WebProducts.Description = "Please navigate to the ""REWeb70"" directory. This is the folder where RE:Anywhere is installed to."

                'open a new thread for the FolderBrowserDialog
                Dim FolderPromptThread As New Threading.Thread(AddressOf ThreadProc)
                FolderPromptThread.SetApartmentState(Threading.ApartmentState.STA)
                FolderPromptThread.Start()

                'wait for the thread to complete
                While FolderPromptThread.ThreadState = ThreadState.Running
                    Thread.Sleep(500)
                End While

                'set global variable here
                gvInstallPath_REWeb = gvInstallPath_WebProdTemp

                'set value for locating value
                Temp_Site_Location_Discovered = "[MAN]"
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_REWeb = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for RE:Anywhere ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_REWeb = TrimTrailingBackslash(gvInstallPath_REWeb)
                gvStatusText = gvStatusText & vbCrLf & vbTab & Temp_Site_Location_Discovered & " RE:Anywhere was detected at location " & gvInstallPath_REWeb
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(90, gvStatusText)

        'eRequisitions
        If Temp_Product_eReq Then
            'get install path via WMI, falling back to MetaBase.xml
            '   eReqs = <IIsWebVirtualDir Location="/LM/W3SVC/1573148298/ROOT/eRequisitions" Path="C:\Program Files (x86)\"
            'if gvIISOverride is true, require manual selection of folder path
            If gvIISOverride = False Then
                'get the location where the virtual directory exists via WMI before trying to detect XML form
                Dim temp_Location_WMI As String = "."
                Dim temp_ObjWMILocator, temp_ColItems, temp_ObjWMIService, temp_ObjItem As Object
                Try
                    'begin WMI query
                    temp_ObjWMILocator = CreateObject("WbemScripting.SWbemLocator")
                    temp_ObjWMIService = temp_ObjWMILocator.ConnectServer(temp_Location_WMI, "root/MicrosoftIISv2")
                    temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT Path FROM IIsWebVirtualDirSetting WHERE Name LIKE '%Requisitions'")
                    For Each temp_ObjItem In temp_ColItems
                        gvInstallPath_eReq = temp_ObjItem.PATH
                    Next
                    Temp_Site_Location_Discovered = "[WMI]"
                Catch ex As Exception
                    gvInstallPath_eReq = ""
                End Try

                'if WMI location fails, then there is probably 64-bit issues, try to find in metabase.xml
                If gvInstallPath_eReq = "" Then
                    Try
                        Dim objReader As StreamReader

                        'open file
                        objReader = New StreamReader(gvWinDir & "\System32\Inetsrv\MetaBase.xml")

                        'begin looking for line
                        While objReader.EndOfStream = False
                            Temp_MetabaseLine = objReader.ReadLine()

                            'look for IIsWebVirtualDir location
                            If InStr(Temp_MetabaseLine, "Path=") Then
                                ' does line contain the file location for eRequisitions?
                                If InStr(Temp_MetabaseLine, "Requisitions") Then
                                    'isolate text on line that contains path
                                    'cut everything left of Path=" and the "
                                    Temp_MetabaseLine = Strings.Right(Temp_MetabaseLine, Temp_MetabaseLine.Length - (Temp_MetabaseLine.IndexOf("Path=""") + 6))
                                    'does the end of the remaining text end with "\eRequisitions"?
                                    If Strings.Right(Temp_MetabaseLine, 15) = "\eRequisitions""" Or Strings.Right(Temp_MetabaseLine, 16) = "\eRequisitions\""" Then
                                        ' 15 is the length of \eRequisitions" with its closing
                                        ' quote. The WMI query above only requires a name ending
                                        ' in Requisitions.
                                        gvInstallPath_eReq = Strings.Left(Temp_MetabaseLine, Temp_MetabaseLine.Length - 1)
                                    End If
                                End If
                            End If
                        End While

                        'close file
                        objReader.Close()

                        Temp_Site_Location_Discovered = "[MET]"
                    Catch ex As Exception
                        'clear things just in case
                        gvInstallPath_eReq = ""
                    End Try
                End If
            End If
            If gvInstallPath_eReq = "" Then
                'change the description of the FolderBrowserDialog
                FolderBrowserDialog_WebProducts.Description = "Please navigate to the ""Requisitions"" directory. This is the folder where eRequisitions is installed to."

                'open a new thread for the FolderBrowserDialog
                Dim FolderPromptThread As New Threading.Thread(AddressOf ThreadProc)
                FolderPromptThread.SetApartmentState(Threading.ApartmentState.STA)
                FolderPromptThread.Start()

                'wait for the thread to complete
                While FolderPromptThread.ThreadState = ThreadState.Running
                    Thread.Sleep(500)
                End While

                'set global variable here
                gvInstallPath_eReq = gvInstallPath_WebProdTemp

                'set value for locating value
                Temp_Site_Location_Discovered = "[MAN]"
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_eReq = "" Then
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect installation location for eRequisitions ***"
                gvErrorsEncountered = True
            Else
                gvInstallPath_eReq = TrimTrailingBackslash(gvInstallPath_eReq)
                gvStatusText = gvStatusText & vbCrLf & vbTab & Temp_Site_Location_Discovered & " eRequisitions was detected at location " & gvInstallPath_eReq
            End If
        End If
        BackgroundWorker_CheckSystem.ReportProgress(95, gvStatusText)

        'BBNC
        If Temp_Product_BBNC Then
            'decide if OS if 32/64 bit and get Program Path from registry
            If gvOS_64bit Then
                ' The four NetCommunity parts are read independently, and any of them may be
                ' missing.
                gvInstallPath_BBNC_BBNCService = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\BBNCService", "SystemPath", Nothing)
                gvInstallPath_BBNC_NetCommunity = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\NetCommunity", "SystemPath", Nothing)
                gvInstallPath_BBNC_PluginService = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\PluginService", "SystemPath", Nothing)
                ' This overwrites any RE7Service path read in the Raiser's Edge section.
                gvInstallPath_BBNC_RE7Service = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\RE7Service", "SystemPath", Nothing)
                ' The version shown for NetCommunity is the RE7Service Version value.
                gvInstallVersion_BBNC = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Eltelix\RE7Service", "Version", Nothing)
            Else
                gvInstallPath_BBNC_BBNCService = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\BBNCService", "SystemPath", Nothing)
                gvInstallPath_BBNC_NetCommunity = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\NetCommunity", "SystemPath", Nothing)
                gvInstallPath_BBNC_PluginService = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\PluginService", "SystemPath", Nothing)
                gvInstallPath_BBNC_RE7Service = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\RE7Service", "SystemPath", Nothing)
                gvInstallVersion_BBNC = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Eltelix\RE7Service", "Version", Nothing)
            End If

            'test for errors, remove trailing backslash
            If gvInstallPath_BBNC_BBNCService = "" And gvInstallPath_BBNC_NetCommunity = "" And gvInstallPath_BBNC_PluginService = "" And gvInstallPath_BBNC_RE7Service = "" Then
                ' This is fatal only when all four keys are missing. Any one path is enough to
                ' continue, and each found path is reported separately.
                gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Unable to detect an installation location for NetCommunity ***"
                gvErrorsEncountered = True
            Else
                If gvInstallPath_BBNC_BBNCService <> "" Then
                    gvInstallPath_BBNC_BBNCService = TrimTrailingBackslash(gvInstallPath_BBNC_BBNCService)
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] NetCommunity:BBNCService was detected at location " & gvInstallPath_BBNC_BBNCService
                End If
                If gvInstallPath_BBNC_NetCommunity <> "" Then
                    gvInstallPath_BBNC_NetCommunity = TrimTrailingBackslash(gvInstallPath_BBNC_NetCommunity)
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] NetCommunity:NetCommunity was detected at location " & gvInstallPath_BBNC_NetCommunity
                End If
                If gvInstallPath_BBNC_PluginService <> "" Then
                    gvInstallPath_BBNC_PluginService = TrimTrailingBackslash(gvInstallPath_BBNC_PluginService)
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] NetCommunity:PluginService was detected at location " & gvInstallPath_BBNC_PluginService
                End If
                If gvInstallPath_BBNC_RE7Service <> "" Then
                    gvInstallPath_BBNC_RE7Service = TrimTrailingBackslash(gvInstallPath_BBNC_RE7Service)
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "[REG] NetCommunity:RE7Service (REWS) (" & gvInstallVersion_BBNC & ") was detected at location " & gvInstallPath_BBNC_RE7Service
                End If
                gvStatusText = gvStatusText & vbCrLf & vbTab & "Note: NTFS permissions for BBNC will be set for the Network Service account. If an alternate account requires rights, permissions will need to be manually set."
            End If

            'BBNC requires IUSR which is (usually) local.MACHNAME
            '   try to use WMI to find the IUSR
            '   IUSR could change on any machine - usually, it follows the pattern IUSR_MACHNAME
            If gvInstallPath_BBNC_NetCommunity <> "" Then
                ' The guest account is looked up only when the NetCommunity path was found. The
                ' other three NetCommunity paths do not trigger this lookup.
                gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Attempting to retrieve, via WMI, the Internet Guest Account for the local computer..."
                BackgroundWorker_CheckSystem.ReportProgress(88, gvStatusText)

                ' gvOS_W2K8 is True for Server 2008, Windows 7, Windows 8, Server 2012, or by
                ' override. For all of these, the account is the fixed name IUSR used from IIS 7
                ' on.
                If gvOS_W2K8 Then
                    'Server 2008 does not use IUSR as the username prefix
                    gvIUSR = "IUSR"
                    gvStatusText = gvStatusText & vbCrLf & vbTab & "Internet Guest Account is " & gvIUSR
                Else
                    Try
                        Dim temp_WMI_Domain As String = "."
                        Dim temp_ObjWMILocator, temp_ColItems, temp_ObjWMIService, temp_ObjItem As Object

                        'begin WMI query using Win32_UserAccount, looking for username that begins with IUSR_
                        temp_ObjWMILocator = CreateObject("WbemScripting.SWbemLocator")
                        temp_ObjWMIService = temp_ObjWMILocator.ConnectServer(temp_WMI_Domain, "root/CIMV2")
                        ' Backslashes and single quotes in the machine name are escaped for the
                        ' WQL string literal. In WQL LIKE, _ matches any single character, so the
                        ' pattern accepts IUSR followed by at least one more character.
                        temp_ColItems = temp_ObjWMIService.ExecQuery("SELECT * FROM Win32_UserAccount WHERE Domain ='" & Replace(Replace(gvMachineName, "\", "\\"), "'", "\'") & "' AND Name LIKE 'IUSR_%'")

                        For Each temp_ObjItem In temp_ColItems
                            ' When several accounts match, the last one returned wins.
                            gvIUSR = temp_ObjItem.Name
                        Next
                    Catch ex As Exception
                        gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Non-Fatal Error: Unable to retrieve, using WMI, the local IUSR (Internet Guest Account) username ***"
                    Finally
                        ' Finally runs after success and failure alike, so gvIUSR always ends up
                        ' non-empty. For example, machine WEB01 gives IUSR_WEB01. A WMI error
                        ' appends two non-fatal messages, and neither sets gvErrorsEncountered.
                        If gvIUSR = "" Then
                            'Windows XP / 2000 / 2003 Server
                            'generally, IUSR_MACHNAME
                            gvIUSR = "IUSR_" & gvMachineName
                            gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Non-Fatal Error: Unable to detect IUSR account name; defaulting to standard IIS6 format; IUSR account has been set to " & gvIUSR & " ***"
                        Else
                            gvStatusText = gvStatusText & vbCrLf & vbTab & "Internet Guest Account username has been detected as " & gvIUSR
                        End If
                    End Try
                End If
            End If

        End If
        BackgroundWorker_CheckSystem.ReportProgress(96, gvStatusText)

        'show an error message if no installations found
        If Temp_Product_FE = False And Temp_Product_RE = False And Temp_Product_TRE = False And Temp_Product_FAWeb = False And Temp_Product_NC = False And Temp_Product_RE_Anywhere = False And Temp_Product_eReq = False And Temp_Product_BBNC = False Then
            ' This fires only when nothing selected was found. A single selected product that is
            ' missing is not flagged here.
            gvStatusText = gvStatusText & vbCrLf & vbTab & "*** Fatal Error: Installation details could not be retrieved because no valid product(s) are installed ***"
            gvErrorsEncountered = True
        End If
        BackgroundWorker_CheckSystem.ReportProgress(98, gvStatusText)

        'General options
        '   user that will be assigned the NTFS permissions, log file out
        gvStatusText = gvStatusText & vbCrLf & vbCrLf & "Miscellaneous utility options..."
        ' These are the selection flags, not the detection results, so the line appears even when
        ' a selected product was not found.
        If gvProduct_FE Or gvProduct_RE Or gvProduct_TRE Then
            'notify user what account we will be setting permissions for with NTFS
            gvStatusText = gvStatusText & vbCrLf & vbTab & "NTFS permissions for FE/EE, RE, and/or TRE will be set for the following user or group: " & gvPermUserName
        End If
        ' This only reports the logging choice. No log file is opened here.
        If gvLog_All Then
            gvStatusText = gvStatusText & vbCrLf & vbTab & "All NTFS permission changes will be logged to " & gvLog_AllFile
        Else
            gvStatusText = gvStatusText & vbCrLf & vbTab & "NTFS permissions changes will not be logged"
        End If
        If gvLog_Err Then
            gvStatusText = gvStatusText & vbCrLf & vbTab & "All NTFS permission change errors will be logged to " & gvLog_ErrFile
        Else
            gvStatusText = gvStatusText & vbCrLf & vbTab & "NTFS permission change errors will not be logged"
        End If
        BackgroundWorker_CheckSystem.ReportProgress(100, gvStatusText)

    End Sub
End Class
