' Stand-in for the Windows host service WMI (the WbemScripting.SWbemLocator scripting object), for
' machines without it. Only what the system check calls: ConnectServer, ExecQuery with a WQL
' SELECT whose WHERE joins "=" and "LIKE" tests by AND (without regard to case), and the rows'
' Path and Name. Rows come from this machine: IIsWebVirtualDirSetting (root/MicrosoftIISv2) from
' the IIS metabase %WinDir%\System32\Inetsrv\MetaBase.xml, Win32_UserAccount (root/CIMV2) from the
' local accounts in /etc/passwd, with ComputerName as their Domain. An unknown namespace or class,
' or a missing metabase, throws as WMI does.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<ProgId("WbemScripting.SWbemLocator")>
Public Class SWbemLocator

    Public Function ConnectServer(ByVal server As String, ByVal wmiNamespace As String) As SWbemServices
        If Not {"root/microsoftiisv2", "root/cimv2"}.Contains(LCase(wmiNamespace)) Then Throw New COMException("Invalid namespace", &H8004100E)
        Return New SWbemServices With {.WmiNamespace = LCase(wmiNamespace)}
    End Function

End Class

Public Class SWbemServices
    Friend WmiNamespace As String

    Public Function ExecQuery(ByVal wql As String) As List(Of SWbemObject)
        Dim query As Match = Regex.Match(wql, "^\s*SELECT\s+.+?\s+FROM\s+(\w+)(\s+WHERE\s+(.*))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not query.Success Then Throw New COMException("Invalid query", &H80041017)
        Dim rows As List(Of SWbemObject)
        Select Case WmiNamespace & ":" & LCase(query.Groups(1).Value)
            Case "root/microsoftiisv2:iiswebvirtualdirsetting"
                Dim metabase As XDocument = XDocument.Parse(IO.File.ReadAllText(Environment.GetEnvironmentVariable("WinDir") & "\System32\Inetsrv\MetaBase.xml"))
                rows = (From dir In metabase.Descendants() Where dir.Name.LocalName = "IIsWebVirtualDir"
                        Select New SWbemObject With {.Name = Regex.Replace(CStr(dir.Attribute("Location")), "^/LM/", "", RegexOptions.IgnoreCase), .Path = CStr(dir.Attribute("Path"))}).ToList()
            Case "root/cimv2:win32_useraccount"
                rows = (From account In IO.File.ReadAllLines("/etc/passwd") Where account.Contains(":")
                        Select New SWbemObject With {.Name = account.Split(":"c)(0), .Domain = Environment.GetEnvironmentVariable("ComputerName")}).ToList()
            Case Else
                Throw New COMException("Invalid class", &H80041010)
        End Select

        For Each test As Match In Regex.Matches(query.Groups(3).Value, "(\w+)\s*(=|LIKE)\s*'((?:[^'\\]|\\.)*)'", RegexOptions.IgnoreCase)
            Dim pattern As String = Regex.Escape(Regex.Replace(test.Groups(3).Value, "\\(.)", "$1"))
            If UCase(test.Groups(2).Value) = "LIKE" Then pattern = pattern.Replace("%", ".*").Replace("_", ".")
            Dim column As String = test.Groups(1).Value
            rows = rows.FindAll(Function(row) Regex.IsMatch(If(CStr(CallByName(row, column, CallType.Get)), ""), "^" & pattern & "$", RegexOptions.IgnoreCase Or RegexOptions.Singleline))
        Next
        Return rows
    End Function

End Class

Public Class SWbemObject
    Public Property Name As String
    Public Property Path As String
    Public Property Domain As String
End Class
