Imports System.IO
Imports System.Reflection
Imports System.Security.Principal
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What every test starts from: modGlobals as the program starts, an administrator, a Windows-like
''' folder tree and environment under a new temporary folder, Windows Server 2003 in the registry.
''' Form_Main is driven on the test thread; registry keys and folders are removed afterwards.
''' </summary>
Public MustInherit Class WizardTest
    Implements IDisposable

    Protected Const Uninstall As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"
    Private Shared ReadOnly StartGlobals As Dictionary(Of FieldInfo, Object) =
        GetType(modGlobals).GetFields(BindingFlags.Static Or BindingFlags.NonPublic).ToDictionary(Function(g) g, Function(g) g.GetValue(Nothing))
    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "pf" & Guid.NewGuid().ToString("N"))
    Private ReadOnly CreatedKeys As New List(Of String)
    Private ReadOnly Forms As New List(Of Form)

    Protected Sub New()
        ResetGlobals()
        Thread.CurrentPrincipal = New GenericPrincipal(New GenericIdentity("tester"), {"Administrators"})
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        For Each variable In {"ProgramFiles=Program Files", "ProgramFiles(x86)=Program Files (x86)", "CommonProgramFiles=Common Files",
                              "CommonProgramFiles(x86)=Common Files (x86)", "WinDir=WINDOWS", "Temp=Temp", "UserProfile=profile"}
            Dim folder As String = Root & "\" & variable.Split("="c)(1)
            Directory.CreateDirectory(folder)
            Environment.SetEnvironmentVariable(variable.Split("="c)(0), folder)
        Next
        Directory.CreateDirectory(Root & "\profile\Desktop")
        Environment.SetEnvironmentVariable("ComputerName", "PFTEST")
        Reg("SOFTWARE\Microsoft\Windows NT\CurrentVersion", "CurrentVersion", "5.2")
    End Sub

    Protected Shared Sub ResetGlobals()
        For Each g In StartGlobals
            g.Key.SetValue(Nothing, g.Value)
        Next
    End Sub

    ''' <summary>Sets a value under HKEY_LOCAL_MACHINE; the first key it creates is removed afterwards.</summary>
    Protected Sub Reg(ByVal key As String, ByVal name As String, ByVal value As String)
        Dim parts As String() = key.Split("\"c)
        For depth As Integer = 1 To parts.Length
            Dim part As String = String.Join("\", parts, 0, depth)
            If Registry.LocalMachine.OpenSubKey(part) Is Nothing Then
                CreatedKeys.Add(part)
                Exit For
            End If
        Next
        Using created As RegistryKey = Registry.LocalMachine.CreateSubKey(key)
            created.SetValue(name, value)
        End Using
    End Sub

    ''' <summary>Creates folders under Root, each with one file in it.</summary>
    Protected Sub Folders(ParamArray names() As String)
        For Each name In names
            Directory.CreateDirectory(Root & "\" & name)
            File.WriteAllText(Root & "\" & name & "\a.txt", "")
        Next
    End Sub

    ''' <summary>FE/EE registered under gvGUID_FE1 (or the given GUID), installed in Root\FE.</summary>
    Protected Sub SeedFE(Optional ByVal guid As String = Nothing)
        Reg(Uninstall & If(guid, gvGUID_FE1), "DisplayName", "The Financial Edge")
        Reg("SOFTWARE\Eltelix\AFNINI\The Financial Edge\General", "SystemPath", Root & "\FE\")
        Folders("FE", "FE\SysDB")
    End Sub

    ''' <summary>Writes the IIS metabase with one virtual directory for each "Location=Path" pair.</summary>
    Protected Sub Metabase(ParamArray dirs() As String)
        Directory.CreateDirectory(Root & "\WINDOWS\System32\Inetsrv")
        File.WriteAllText(Root & "\WINDOWS\System32\Inetsrv\MetaBase.xml",
            "<configuration xmlns=""urn:microsoft-catalog:XML_Metabase_V64_0""><MBProperty>" &
            String.Concat(dirs.Select(Function(d) vbCrLf & "<IIsWebVirtualDir Location=""/LM/W3SVC/1/ROOT/" & d.Split("="c)(0) & """" & vbCrLf & vbTab & "Path=""" & d.Split("="c)(1) & """" & vbCrLf & ">" & vbCrLf & "</IIsWebVirtualDir>")) &
            vbCrLf & "</MBProperty></configuration>")
    End Sub

    Protected Function Start(Optional ByVal shown As Boolean = True) As Form_Main
        Dim wizard As New Form_Main()
        Forms.Add(wizard)
        If shown Then wizard.Show() Else wizard.Handle.ToString()
        Application.DoEvents()
        Return wizard
    End Function

    ''' <summary>
    ''' Starts afresh, goes to Step 2 with the products ("FE RE ..."), lets options set Step 2,
    ''' presses Next and waits for the system check to end.
    ''' </summary>
    Protected Function RunCheck(ByVal products As String, Optional ByVal options As Action(Of Form_Main) = Nothing, Optional ByVal shown As Boolean = True) As Form_Main
        ResetGlobals()
        Dim wizard As Form_Main = Start(shown)
        Click(wizard.Button_Next1)
        For Each product In products.Split(" "c)
            DirectCast(wizard.Panel2.Controls("CheckBox_" & product), CheckBox).Checked = True
        Next
        Click(wizard.Button_Next2)
        If options IsNot Nothing Then options(wizard)
        Click(wizard.Button_Next3)
        Pump(Function() wizard.TextBox_SysCheckDetails.Text.Contains("::STATUS ="))
        Return wizard
    End Function

    ''' <summary>Presses Set Permissions and waits for Finish to be enabled.</summary>
    Protected Shared Sub SetPermissions(ByVal wizard As Form_Main)
        Click(wizard.Button_SetPerms)
        Pump(Function() wizard.Button_Finish.Enabled)
    End Sub

    ''' <summary>Raises a button's Click or a link's LinkClicked, as a user's click does.</summary>
    Protected Shared Sub Click(ByVal control As Control)
        If TypeOf control Is LinkLabel Then
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {New LinkLabelLinkClickedEventArgs(DirectCast(control, LinkLabel).Links(0))})
        Else
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
        End If
        Application.DoEvents()
    End Sub

    Protected Shared Sub Pump(ByVal done As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(60)
        While Not done() AndAlso Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(done(), "timed out")
    End Sub

    ''' <summary>
    ''' Runs the action while a timer answers each message box or dialog it opens with the reply.
    ''' Returns the message boxes' texts and the dialogs' captions.
    ''' </summary>
    Protected Shared Function Answering(ByVal reply As DialogResult, ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form)().ToList()
                        If box.Visible AndAlso {"MessageBoxForm", "DialogForm"}.Contains(box.GetType().Name) Then
                            Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                            seen.Add(If(text Is Nothing, box.Text, CStr(text.GetValue(box))))
                            If box.InvokeRequired Then box.BeginInvoke(Sub() box.DialogResult = reply) Else box.DialogResult = reply
                        End If
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each wizard In Forms
            wizard.Dispose()
        Next
        For Each key In CreatedKeys
            Registry.LocalMachine.DeleteSubKeyTree(key, False)
        Next
        Directory.Delete(Root, True)
    End Sub

End Class
