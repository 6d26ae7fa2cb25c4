' Builds a SubInACL play script that grants file-system rights on the folders of each selected
' product, then runs subinacl.exe on that script in a hidden window. All input comes from shared
' gv* flags, paths, version strings and log settings, which this code only reads. Each selected
' product adds its own block of lines in a fixed order, so the script can hold the same folder
' several times, either for different accounts or repeated for the same one. The order matters:
' the script must be fully written and closed before the process starts, and it is deleted only
' after the process exits. Progress goes to the worker at fixed percentages that rise from 10 to
' 100.
Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form


#Region "BackgroundWorker - Set Permissions"

    ''' <summary>
    ''' Runs on the BackgroundWorker's thread, so the UI stays responsive during the long
    ''' WaitForExit below. Every ReportProgress call here needs WorkerReportsProgress to be enabled
    ''' on the component, or it throws InvalidOperationException. The steps are: write the script,
    ''' close it, build the argument string, run subinacl and wait for it, then delete the script.
    ''' </summary>
    Private Sub BackgroundWorker_SetPerms_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_SetPerms.DoWork
        'Do the setPerms work here
        Dim FS As IO.FileStream
        Dim SW As IO.StreamWriter
        Dim myFile As String

        ' The percentages are fixed checkpoints, not measured work. Each product block gets its
        ' own step, and the step is reported whether or not that product is selected.
        BackgroundWorker_SetPerms.ReportProgress(10, "Creating SubInACL permissions playfile...")

        ' The same file name is built again from gvTempDir in every branch of the argument string
        ' below. If it is renamed here, those four places must change too, or subinacl will be
        ' pointed at a file that does not exist.
        myFile = gvTempDir & "\PermFlashPlayFile.txt"
        ' FileMode.Create below would also truncate an existing file, so the script starts empty
        ' either way. A leftover script from an earlier run is never appended to.
        If IO.File.Exists(myFile) Then
            IO.File.Delete(myFile)
        End If

        ' Throws if gvTempDir does not exist or cannot be written. Nothing here catches that, so
        ' the exception ends DoWork and surfaces in the worker's RunWorkerCompleted event.
        FS = New IO.FileStream(myFile, IO.FileMode.Create, IO.FileAccess.Write)
        ' The writer wraps the FileStream, so closing the writer later also closes the stream and
        ' releases the file.
        SW = New IO.StreamWriter(FS)

        BackgroundWorker_SetPerms.ReportProgress(15, "Creating SubInACL permissions playfile...")
        ' Every entry in the script is a pair of lines: a "+file" line naming a target, then a
        ' "/grant=account=rights" line that applies to it. Most folders appear twice, once for the
        ' folder itself and once with "\*.*" for the files inside it. Keep the pairs together when
        ' editing, or a grant will attach to the wrong target.
        If gvProduct_FE = True Then
            ' FE entries use gvPermUserName for every grant, so the account chosen elsewhere
            ' receives the same rights on each FE folder.
            SW.WriteLine("+file " & gvInstallPath_FE)
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            ' FE and RE both write the shared Eltelix, temp and system32 entries. When both
            ' products are selected these targets appear twice in the script with the same account
            ' and rights.
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvWinDir & "\temp")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            ' system32 gets the "e" rights code, while the product folders get "f". The two codes
            ' are passed to subinacl unchanged.
            SW.WriteLine("+file " & gvWinDir & "\system32")
            SW.WriteLine("/grant=" & gvPermUserName & "=e")
            SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=e")
        End If

        BackgroundWorker_SetPerms.ReportProgress(16, "Creating SubInACL permissions playfile...")
        ' Mirrors the FE block line for line, using gvInstallPath_RE, so the account and rights
        ' codes per target match FE exactly.
        If gvProduct_RE = True Then
            SW.WriteLine("+file " & gvInstallPath_RE)
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_RE & "\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvWinDir & "\temp")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvWinDir & "\system32")
            SW.WriteLine("/grant=" & gvPermUserName & "=e")
            SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=e")
        End If

        ' Progress at 17 is reported even when TRE is not selected.
        BackgroundWorker_SetPerms.ReportProgress(17, "Creating SubInACL permissions playfile...")
        ' TRE only covers its own install folder plus temp and system32. It has no SysDB or
        ' Eltelix entries, unlike FE and RE.
        If gvProduct_TRE = True Then
            ' Uses gvInstallPath_TRE with the same folder plus "\*.*" pairing as FE and RE.
            SW.WriteLine("+file " & gvInstallPath_TRE)
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvInstallPath_TRE & "\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvWinDir & "\temp")
            SW.WriteLine("/grant=" & gvPermUserName & "=f")
            SW.WriteLine("+file " & gvWinDir & "\system32")
            SW.WriteLine("/grant=" & gvPermUserName & "=e")
            SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
            SW.WriteLine("/grant=" & gvPermUserName & "=e")
        End If

        BackgroundWorker_SetPerms.ReportProgress(18, "Creating SubInACL permissions playfile...")

        ' Declared without a type, so it holds an Object. It is only assigned inside the FAWeb
        ' block.
        Dim WebAdmin
        If gvProduct_FAWeb = True Then
            ' The OS flag picks the account name that the two versioned branches below write. Case
            ' Else does not use this value.
            If gvOS_W2K8 = True Then WebAdmin = "iusr" Else WebAdmin = "bbfewebgroup"

            ' Cases are tried from the top and the first match wins. Any version at or above
            ' "7.82" takes the first branch and never reaches the explicit list. If the version is
            ' held as a String, the comparison goes character by character: "7.80" is below "7.82"
            ' and falls through to the list, while a value not listed, such as "7.70", goes to
            ' Case Else.
            Select Case gvInstallVersion_FAWeb
                ' Compared with the older branches, this one writes no system32 or Common
                ' Files\System entries and adds the FAWeb PDF folder for network service.
                Case Is >= "7.82"
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    ' SysDB and its files get "rxw" for the web account, while the surrounding FE
                    ' folder only gets "e".
                    SW.WriteLine("/grant=" & WebAdmin & "=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb)
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=" & WebAdmin & "=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    ' SysDB already received a grant for WebAdmin above. This second pair targets
                    ' the same folder for network service and is a separate entry.
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                    ' gvInstallPath_BBWebClient is its own setting and is not derived from the
                    ' FAWeb path, so it must be populated separately.
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=network service=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=network service=e")
                    ' The class-docs folder is the only FAWeb target whose rights string includes
                    ' "c".
                    SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs)
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs & "\*.*")
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\PDF")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\PDF\*.*")
                    SW.WriteLine("/grant=network service=rxw")

                ' Only these three exact strings match. Any other version below the first case,
                ' such as "7.79", falls to Case Else.
                Case "7.75", "7.78", "7.80"
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=" & WebAdmin & "=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb)
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    ' Unlike the 7.82+ branch, this one grants "r" on system32 and adds the Common
                    ' Files\System folder.
                    SW.WriteLine("+file " & gvWinDir & "\system32")
                    SW.WriteLine("/grant=" & WebAdmin & "=r")
                    SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=r")
                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=" & WebAdmin & "=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System\*.*")
                    SW.WriteLine("/grant=" & WebAdmin & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=network service=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=network service=e")
                    SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs)
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs & "\*.*")
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\PDF")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\PDF\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                ' This branch hard-codes bbfewebgroup and ignores WebAdmin, so the W2K8 check has
                ' no effect on it. The service grants go to aspnet instead of network service,
                ' there are no PDF entries, and the class-docs rights lack "c".
                Case Else
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=bbfewebgroup=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=bbfewebgroup=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb)
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvInstallPath_FAWeb & "\*.*")
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvWinDir & "\system32")
                    SW.WriteLine("/grant=bbfewebgroup=r")
                    SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
                    SW.WriteLine("/grant=bbfewebgroup=r")
                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=bbfewebgroup=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System")
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System\*.*")
                    SW.WriteLine("/grant=bbfewebgroup=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=aspnet=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=aspnet=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=aspnet=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=aspnet=e")
                    SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs)
                    SW.WriteLine("/grant=aspnet=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs & "\*.*")
                    SW.WriteLine("/grant=aspnet=rxw")
            End Select
        End If

        ' At this point the script holds the FE, RE, TRE and FAWeb entries.
        BackgroundWorker_SetPerms.ReportProgress(20, "Creating SubInACL permissions playfile...")

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 
        '++++++++++++++++++++ Select the appropriate permission -based on product and version +++++++++++++++++++++++++++++++++++++++++++++++++++++ 
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++ 

        Dim WebAdminNC
        ' The NC block uses the same layout as FAWeb, with its own account variable and version
        ' string.
        If gvProduct_NC = True Then

            ' Picks either the OS-specific account or the NC group. As with FAWeb, Case Else below
            ' hard-codes the group and does not use this value.
            If gvOS_W2K8 Then WebAdminNC = "iusr" Else WebAdminNC = "bbnetclassroomgroup"

            ' There are four tiers, checked from the top. For example, "7.83" or above takes the
            ' first branch, exactly "7.82" the second, "7.75", "7.78" or "7.80" the third, and
            ' anything else Case Else. Moving the ">= 7.83" case below "7.82" would not change
            ' which branch "7.82" reaches, but moving a ">=" test above an exact case would
            ' capture that exact version.
            Select Case gvInstallVersion_NC
                ' This is the only NC tier that writes entries for the dropbox folder.
                Case Is >= "7.83"
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvInstallPath_NC)
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=" & WebAdminNC & "=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=network service=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=network service=e")

                    ' The class-docs entries are written only when the path is set. An empty path
                    ' writes nothing for that folder.
                    If Not gvInstallPath_FAWebClassDocs = "" Then
                        SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs)
                        SW.WriteLine("/grant=network service=rxwc")
                        SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs & "\*.*")
                        SW.WriteLine("/grant=network service=rxwc")
                    End If

                    ' The dropbox entries follow the same rule: an empty path means no entries and
                    ' no error.
                    If Not gvInstallPath_NCDropbox = "" Then
                        SW.WriteLine("+file " & gvInstallPath_NCDropbox)
                        SW.WriteLine("/grant=network service=rxwc")
                        SW.WriteLine("+file " & gvInstallPath_NCDropbox & "\*.*")
                        SW.WriteLine("/grant=network service=rxwc")
                    End If

                    ' The PDF folder here sits under the NC install path, not the FAWeb path. It
                    ' gets "rxwc", where FAWeb's PDF folder gets "rxw".
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF")
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF\*.*")
                    SW.WriteLine("/grant=network service=rxwc")

                ' Matches only the exact string "7.82". It is the same as the 7.83+ tier but
                ' without the dropbox entries.
                Case "7.82"
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvInstallPath_NC)
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=" & WebAdminNC & "=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=network service=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=network service=e")

                    If Not gvInstallPath_FAWebClassDocs = "" Then
                        SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs)
                        SW.WriteLine("/grant=network service=rxwc")
                        SW.WriteLine("+file " & gvInstallPath_FAWebClassDocs & "\*.*")
                        SW.WriteLine("/grant=network service=rxwc")
                    End If

                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF")
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF\*.*")
                    SW.WriteLine("/grant=network service=rxwc")

                ' This tier adds system32 with "r" and Common Files\System, and it has no
                ' class-docs entries.
                Case "7.75", "7.78", "7.80" ' The following permissions are applicable to 7.75, 7.78, and 7.80.  Please do not remove 7.78 from this list.
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvInstallPath_NC)
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    SW.WriteLine("+file " & gvWinDir & "\system32")
                    SW.WriteLine("/grant=" & WebAdminNC & "=r")
                    SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=r")
                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=" & WebAdminNC & "=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=e")

                    ' SysDB gets two grants in a row, one for the NC web account here and one for
                    ' network service next. Both pairs are needed, because each grant names a
                    ' single account.
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=" & WebAdminNC & "=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=" & WebAdminNC & "=rxw")

                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=network service=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=network service=e")

                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF")
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF\*.*")
                    SW.WriteLine("/grant=network service=rxwc")

                ' Hard-codes bbnetclassroomgroup and uses aspnet as the service account. The group
                ' and aspnet each get their own SysDB grant.
                Case Else
                    SW.WriteLine("+file " & gvInstallPath_FE)
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")

                    SW.WriteLine("+file " & gvInstallPath_NC)
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\*.*")
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")

                    SW.WriteLine("+file " & gvWinDir & "\system32")
                    SW.WriteLine("/grant=bbnetclassroomgroup=r")
                    SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
                    SW.WriteLine("/grant=bbnetclassroomgroup=r")
                    SW.WriteLine("+file " & gvWinDir & "\temp")
                    SW.WriteLine("/grant=bbnetclassroomgroup=rxw")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System")
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")
                    SW.WriteLine("+file " & gvCommonFilesDir & "\System\*.*")
                    SW.WriteLine("/grant=bbnetclassroomgroup=e")

                    ' aspnet gets "rxw" on SysDB here, while the FAWeb fallback gives aspnet only
                    ' "e" on the same folder. The two lines do not merge when both products are
                    ' selected.
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=aspnet=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=aspnet=rxw")

                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=bbnetclassroomgroup=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=bbnetclassroomgroup=rxw")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient)
                    SW.WriteLine("/grant=aspnet=e")
                    SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
                    SW.WriteLine("/grant=aspnet=e")

                    ' The PDF folder is granted to aspnet and then to network service, so both
                    ' accounts get rights on it.
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF")
                    SW.WriteLine("/grant=aspnet=rxw")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF\*.*")
                    SW.WriteLine("/grant=aspnet=rxw")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF")
                    SW.WriteLine("/grant=network service=rxwc")
                    SW.WriteLine("+file " & gvInstallPath_NC & "\PDF\*.*")
                    SW.WriteLine("/grant=network service=rxwc")
            End Select
        End If

        ' Progress at 25 marks the end of the versioned web products.
        BackgroundWorker_SetPerms.ReportProgress(25, "Creating SubInACL permissions playfile...")
        ' eReq has no version split and no OS switch. It always uses bbfewebgroup, and it works on
        ' the FE install path plus its own eReq folder.
        If gvProduct_eReq = True Then
            SW.WriteLine("+file " & gvInstallPath_FE)
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvInstallPath_FE & "\*.*")
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
            SW.WriteLine("/grant=bbfewebgroup=rxw")
            SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
            SW.WriteLine("/grant=bbfewebgroup=rxw")
            SW.WriteLine("+file " & gvInstallPath_eReq)
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvInstallPath_eReq & "\*.*")
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvWinDir & "\system32")
            SW.WriteLine("/grant=bbfewebgroup=r")
            SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
            SW.WriteLine("/grant=bbfewebgroup=r")
            SW.WriteLine("+file " & gvWinDir & "\temp")
            SW.WriteLine("/grant=bbfewebgroup=rxw")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvCommonFilesDir & "\System")
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvCommonFilesDir & "\System\*.*")
            SW.WriteLine("/grant=bbfewebgroup=e")
            SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
            SW.WriteLine("/grant=aspnet=rxw")
            SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
            SW.WriteLine("/grant=aspnet=rxw")
            ' Here aspnet gets "rxw" on the web client folder, where the FAWeb fallback gives it
            ' "e". Both pairs are written if both products are selected.
            SW.WriteLine("+file " & gvInstallPath_BBWebClient)
            SW.WriteLine("/grant=aspnet=rxw")
            SW.WriteLine("+file " & gvInstallPath_BBWebClient & "\*.*")
            SW.WriteLine("/grant=aspnet=rxw")
        End If

        BackgroundWorker_SetPerms.ReportProgress(27, "Creating SubInACL permissions playfile...")
        ' REWeb always uses bbreweb7group. It gets "f" on SysDB, its own folder and temp, and "e"
        ' elsewhere. aspnet also gets "f" on the RE SysDB.
        If gvProduct_REWeb = True Then
            SW.WriteLine("+file " & gvInstallPath_RE)
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvInstallPath_RE & "\*.*")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB")
            SW.WriteLine("/grant=bbreweb7group=f")
            SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB\*.*")
            SW.WriteLine("/grant=bbreweb7group=f")
            SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB")
            SW.WriteLine("/grant=aspnet=f")
            SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB\*.*")
            SW.WriteLine("/grant=aspnet=f")
            SW.WriteLine("+file " & gvCommonFilesDir & "\System")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvCommonFilesDir & "\System\*.*")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvInstallPath_REWeb)
            SW.WriteLine("/grant=bbreweb7group=f")
            SW.WriteLine("+file " & gvInstallPath_REWeb & "\*.*")
            SW.WriteLine("/grant=bbreweb7group=f")
            SW.WriteLine("+file " & gvWinDir & "\system32")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvWinDir & "\system32\*.*")
            SW.WriteLine("/grant=bbreweb7group=e")
            SW.WriteLine("+file " & gvWinDir & "\temp")
            SW.WriteLine("/grant=bbreweb7group=f")
        End If

        BackgroundWorker_SetPerms.ReportProgress(30, "Creating SubInACL permissions playfile...")
        ' The two sub-blocks are independent and each needs its own path to be set. If BBNC is
        ' selected but both paths are empty, no BBNC entries are written.
        If gvProduct_BBNC = True Then
            If gvInstallPath_BBNC_NetCommunity <> "" Then
                SW.WriteLine("+file " & gvInstallPath_BBNC_NetCommunity & "\ChartImages")
                ' The account comes from gvIUSR instead of the literal "iusr" used by the W2K8
                ' switch above.
                SW.WriteLine("/grant=" & gvIUSR & "=rxwc")
                SW.WriteLine("+file " & gvInstallPath_BBNC_NetCommunity & "\ChartImages\*.*")
                SW.WriteLine("/grant=" & gvIUSR & "=rxwc")
            End If
            ' The test is on the RE7Service path, but every entry below targets gvInstallPath_RE
            ' and shared folders. The RE7Service path itself never appears in the script.
            If gvInstallPath_BBNC_RE7Service <> "" Then
                SW.WriteLine("+file " & gvInstallPath_RE)
                SW.WriteLine("/grant=network service=rxwc")
                SW.WriteLine("+file " & gvInstallPath_RE & "\*.*")
                SW.WriteLine("/grant=network service=rxwc")
                SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB")
                SW.WriteLine("/grant=network service=f")
                SW.WriteLine("+file " & gvInstallPath_RE & "\SysDB\*.*")
                SW.WriteLine("/grant=network service=f")
                ' The Custom folder is targeted only here, for network service with "f".
                SW.WriteLine("+file " & gvInstallPath_RE & "\Custom")
                SW.WriteLine("/grant=network service=f")
                SW.WriteLine("+file " & gvInstallPath_RE & "\Custom\*.*")
                SW.WriteLine("/grant=network service=f")
                SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix")
                SW.WriteLine("/grant=network service=r")
                SW.WriteLine("+file " & gvCommonFilesDir & "\Eltelix\*.*")
                SW.WriteLine("/grant=network service=r")
                ' On 64-bit systems, the four DLLs are also granted in SysWOW64. These are
                ' single-file targets, so no "\*.*" pair is needed.
                If gvOS_64bit Then
                    SW.WriteLine("+file " & gvWinDir & "\SysWOW64\TLBInf32.dll")
                    SW.WriteLine("/grant=network service=r")
                    SW.WriteLine("+file " & gvWinDir & "\SysWOW64\msxml3.dll")
                    SW.WriteLine("/grant=network service=r")
                    SW.WriteLine("+file " & gvWinDir & "\SysWOW64\msxml3r.dll")
                    SW.WriteLine("/grant=network service=r")
                    SW.WriteLine("+file " & gvWinDir & "\SysWOW64\vb6stkit.dll")
                    SW.WriteLine("/grant=network service=r")
                End If

                ' The System32 copies are written whether or not the 64-bit flag is set, so on
                ' 64-bit systems each DLL is granted in both places.
                SW.WriteLine("+file " & gvWinDir & "\System32\TLBInf32.dll")
                SW.WriteLine("/grant=network service=r")
                SW.WriteLine("+file " & gvWinDir & "\System32\msxml3.dll")
                SW.WriteLine("/grant=network service=r")
                SW.WriteLine("+file " & gvWinDir & "\System32\msxml3r.dll")
                SW.WriteLine("/grant=network service=r")
                SW.WriteLine("+file " & gvWinDir & "\System32\vb6stkit.dll")
                SW.WriteLine("/grant=network service=r")

                ' When OCC is installed, network service also gets rights on the FE SysDB. This
                ' depends on gvInstallPath_FE being set even if FE itself is not selected.
                If gvOCCInstalled Then
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB")
                    SW.WriteLine("/grant=network service=rxw")
                    SW.WriteLine("+file " & gvInstallPath_FE & "\SysDB\*.*")
                    SW.WriteLine("/grant=network service=rxw")
                End If

            End If

        End If

        ' Closing flushes the buffered lines and releases the file through the wrapped FileStream.
        ' This must happen before Process_SetPerms starts, or subinacl could read a partial script
        ' or find the file locked.
        SW.Close()

        BackgroundWorker_SetPerms.ReportProgress(40, "Crafting custom command options... please wait")

        ' The executable is expected in gvWorkingDir. If it is missing, Process.Start below throws
        ' and DoWork ends without running anything.
        Dim myExeStr As String
        ' StartInfo.FileName takes the bare path, not a command line, so it needs no quotes even
        ' when the working folder contains spaces.
        myExeStr = gvWorkingDir & "\subinacl.exe"

        Dim myOptionsStr As String
        ' Every branch below overwrites this. It starts empty only so that it has a value.
        myOptionsStr = ""

        ' The two log settings give four combinations, and an empty string turns off that log. For
        ' example, with no full log and an error log set, the arguments become /errorlog= followed
        ' by the quoted error path, then /playfile followed by the quoted script path. /playfile
        ' is always last and always present.
        If gvLog_AllFile = "" Then
            If gvLog_ErrFile = "" Then
                ' Each path is wrapped in Chr(34) quotes so that temp folders containing spaces
                ' stay one argument.
                myOptionsStr = " /playfile " & Chr(34) & gvTempDir & "\PermFlashPlayFile.txt" & Chr(34)
            Else
                ' The log options take their path after "=", while /playfile takes its path after a
                ' space.
                myOptionsStr = " /errorlog=" & Chr(34) & gvLog_ErrFile & Chr(34) & _
                    " /playfile " & Chr(34) & gvTempDir & "\PermFlashPlayFile.txt" & Chr(34)
            End If
        Else
            If gvLog_ErrFile = "" Then
                ' The full-output log is used alone, with no error log.
                myOptionsStr = " /outputlog=" & Chr(34) & gvLog_AllFile & Chr(34) & _
                    " /playfile " & Chr(34) & gvTempDir & "\PermFlashPlayFile.txt" & Chr(34)
            Else
                ' Both logs are used, in the order outputlog, errorlog, playfile. Each value is
                ' quoted separately.
                myOptionsStr = " /outputlog=" & Chr(34) & gvLog_AllFile & Chr(34) & _
                    " /errorlog=" & Chr(34) & gvLog_ErrFile & Chr(34) & _
                    " /playfile " & Chr(34) & gvTempDir & "\PermFlashPlayFile.txt" & Chr(34)
            End If
        End If

        ' Progress at 50 is reported just before the process is configured and started.
        BackgroundWorker_SetPerms.ReportProgress(50, "Setting NTFS permissions for selected Eltelix products... please wait")
        ' The Process component is reused, so its file name and arguments are overwritten here
        ' each time the handler runs.
        Process_SetPerms.StartInfo.FileName = myExeStr
        Process_SetPerms.StartInfo.Arguments = myOptionsStr
        ' The console window is hidden, so any output subinacl shows on screen is not seen. Its
        ' results are kept only in the optional log files.
        Process_SetPerms.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

        ' Start returns as soon as the process launches. The progress report that follows only
        ' means the process is running.
        Process_SetPerms.Start()
        BackgroundWorker_SetPerms.ReportProgress(60, "Setting NTFS permissions for selected Eltelix products... please wait")

        ' Blocks the worker thread with no timeout until subinacl exits. Its exit code is not read
        ' here.
        Process_SetPerms.WaitForExit()
        BackgroundWorker_SetPerms.ReportProgress(90, "Deleting SubInACL permissions playfile...")

        ' Deleted only after the wait, because subinacl reads the script while it runs. The Exists
        ' check avoids an error if the file has already gone.
        If IO.File.Exists(myFile) Then IO.File.Delete(myFile)

        ' Reported after the process ends, whatever subinacl's exit code was.
        BackgroundWorker_SetPerms.ReportProgress(100, "Done!")
    End Sub

#End Region

End Class
