''' <summary>
''' Holds the program's shared state as Friend module fields: registry uninstall key paths, product
''' code GUIDs, install paths, versions, product and OS flags, logging settings, environment
''' folders, and tooltip texts. A module has a single copy of each field, so every form and thread
''' reads and writes the same values, and no locking is shown. The form handlers use several of
''' these fields: the error flag, the override flag, the permission user name, the saved status text
''' and the chosen web-products folder.
''' </summary>
Module modGlobals
    'global strings/objects/common information

    'GUIDS
    'x86
    Friend gvInstallRegistryLocationx86 As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
    'x64
    Friend gvInstallRegistryLocationx64 As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall\"

    ' REWeb
    Friend gvGUID_REWeb As String = "{09225CE3-834C-11D4-B49B-00C04F7535C6}"
    ' FAWeb
    Friend gvGUID_FAWeb As String = "{3848AA86-C78E-4FB2-A726-E04047711594}"
    'RE
    Friend gvGUID_RE As String = "{3ED92977-5FCD-11D3-9293-00104BD34E29}"
    'FE/EE
    Friend gvGUID_FE1 As String = "{84E36537-CDE4-4F17-9531-AFEEBBEF312E}"
    ''' <summary>
    ''' This group has two codes, so both may need to be checked.
    ''' </summary>
    Friend gvGUID_FE2 As String = "{EDC4971A-4A9F-4ABB-B7B2-E92008467015}"
    'eReq
    Friend gvGUID_eReq As String = "{850D5EDA-3E49-42DD-8DC5-74AD4B87CF5D}"
    'NC
    Friend gvGUID_NC As String = "{FD69D784-BE57-4172-B6BF-C4DC4B5856D8}"
    Friend gvGUID_TRE As String = "{BB7304EF-8A4E-4709-BD75-95C5D33AE24E}"
    ' BBNC GUIDs
    Friend gvGUID_BBNC1 As String = "{9A3CD185-D63C-4b00-B9D8-7F1A29AD85DE}"
    ''' <summary>
    ''' As with FE/EE, this group carries two codes.
    ''' </summary>
    Friend gvGUID_BBNC2 As String = "{CAF9EE80-AA36-4AF2-A433-DD367885B87A}"
    ' OCC GUID
    Friend gvGUID_OCC As String = "{A3AEB407-244C-469F-AD64-AB7DF48420E5}"

    'Product Directories
    Friend gvInstallPath_FE As String = ""
    ''' <summary>
    ''' Install paths start empty and hold a value only after they are assigned at runtime.
    ''' </summary>
    Friend gvInstallPath_RE As String = ""
    Friend gvInstallPath_TRE As String = ""
    Friend gvInstallPath_FAWeb As String = ""
    Friend gvInstallPath_FAWebClassDocs As String = ""
    Friend gvInstallPath_NCDropbox As String = ""
    Friend gvInstallPath_NC As String = ""
    Friend gvInstallPath_REWeb As String = ""
    Friend gvInstallPath_eReq As String = ""
    'General
    Friend gvInstallPath_BBWebClient As String = ""
    ''' <summary>
    ''' This holds the folder picked in ThreadProc, or an empty string if the user cancels.
    ''' </summary>
    Friend gvInstallPath_WebProdTemp As String = ""
    ' BBNC
    Friend gvInstallPath_BBNC_BBNCService As String = ""
    Friend gvInstallPath_BBNC_NetCommunity As String = ""
    Friend gvInstallPath_BBNC_PluginService As String = ""
    Friend gvInstallPath_BBNC_RE7Service As String = ""

    'Products Versions
    'FAWeb
    Friend gvInstallVersion_FAWeb As String = ""
    'NC Product
    Friend gvInstallVersion_NC As String = ""
    'BBNC Product
    Friend gvInstallVersion_BBNC As String = ""

    ''' <summary>
    ''' Each product flag starts False.
    ''' </summary>
    Friend gvProduct_FE As Boolean = False
    Friend gvProduct_RE As Boolean = False
    Friend gvProduct_TRE As Boolean = False
    Friend gvProduct_FAWeb As Boolean = False
    Friend gvProduct_NC As Boolean = False
    Friend gvProduct_eReq As Boolean = False
    Friend gvProduct_REWeb As Boolean = False
    Friend gvProduct_BBNC As Boolean = False
    Friend gvOCCInstalled As Boolean = False

    'OS
    Friend gvOS_64bit As Boolean = False
    ''' <summary>
    ''' OS flags start False; only the fields here define them.
    ''' </summary>
    Friend gvOS_W2K8 As Boolean = False
    Friend gvOS_W2K As Boolean = False
    Friend gvOS_WXP As Boolean = False

    ''' <summary>
    ''' Full logging is off by default, while error logging (gvLog_Err) is on by default.
    ''' </summary>
    Friend gvLog_All As Boolean = False
    Friend gvLog_AllFile As String = ""
    Friend gvLog_Err As Boolean = True
    Friend gvLog_ErrFile As String = ""
    Friend gvStatusText As String = ""

    ''' <summary>
    ''' These folder paths start empty until they are assigned.
    ''' </summary>
    Friend gvCommonFilesDir As String = ""
    Friend gvTempDir As String = ""
    Friend gvProgramFilesDir As String = ""
    Friend gvWinDir As String = ""
    Friend gvWorkingDir As String = ""
    ''' <summary>
    ''' The selected product starts at 0.
    ''' </summary>
    Friend gvProductSelected As Integer = 0

    Friend gvMachineName As String = ""
    Friend gvIUSR As String = ""
    Friend gvPermUserName As String = ""

    ''' <summary>
    ''' The system-check completion handler reads this flag to decide pass or fail.
    ''' </summary>
    Friend gvErrorsEncountered As Boolean = False
    ''' <summary>
    ''' This is set from the IIS override checkbox.
    ''' </summary>
    Friend gvIISOverride As Boolean = False

    'the status bar text that is put back after copying to the clipboard
    Friend gvStatusBeforeCopy As String = ""

    'ToolTips
    Friend gvIISDetectionToolTip As String = "This setting allows the user to be prompted to manually browse to the installation" & vbCrLf & _
            "directories for Eltelix webproducts (FAWeb, NC, REWeb, eReq)." & vbCrLf & vbCrLf & _
            "Unless checked, IIS will first be queried, via WMI or direct Metabase access, for the information."
    ''' <summary>
    ''' This text says the local USERS group is used when no user is specified.
    ''' </summary>
    Friend gvIISUserPermsToolTip As String = "Specifies the local user or domain user you" & vbCrLf & _
            "wish to set FE/EE, RE, and/or TRE permissions for." & vbCrLf & _
            "Enter the username with domain prefix, if applicable," & vbCrLf & _
            "in the format domain\username. " & vbCrLf & vbCrLf & _
            "Unless specified otherwise, the local USERS group will be used."
    ''' <summary>
    ''' This is shown on click or hover of the error-log link.
    ''' </summary>
    Friend gvLogErrToolTip As String = "This setting is highly recommended in order" & vbCrLf & _
            "to verify that NTFS permissions were successfully set"

End Module
