' Stand-in for the Windows tool subinacl.exe, for machines without Windows file permissions.
' It takes only what PermFlash NTFS passes: /outputlog=FILE, /errorlog=FILE and /playfile FILE,
' where the playfile holds pairs of lines "+file OBJECT" and "/grant=ACCOUNT=RIGHTS" (OBJECT\*.*
' stands for the files in that folder). It sets no permission: each grant on an object that exists
' is recorded in the output log, and each object that does not exist, or is empty, is named in the
' error log. A log whose option is absent is not written.
Module Program

    Sub Main(ByVal args() As String)
        Dim outputLog As String = Nothing, errorLog As String = Nothing, playFile As String = Nothing
        For i As Integer = 0 To args.Length - 1
            If args(i).StartsWith("/outputlog=", StringComparison.OrdinalIgnoreCase) Then outputLog = args(i).Substring(11)
            If args(i).StartsWith("/errorlog=", StringComparison.OrdinalIgnoreCase) Then errorLog = args(i).Substring(10)
            If args(i).Equals("/playfile", StringComparison.OrdinalIgnoreCase) AndAlso i < args.Length - 1 Then playFile = args(i + 1)
        Next

        Dim output As New List(Of String), errors As New List(Of String)
        Dim target As String = ""
        For Each line As String In IO.File.ReadAllLines(playFile)
            If line.StartsWith("+file ", StringComparison.OrdinalIgnoreCase) Then
                target = line.Substring(6).Trim()
            ElseIf line.StartsWith("/grant=", StringComparison.OrdinalIgnoreCase) Then
                Dim grant As String = line.Substring(7)
                Dim account As String = grant.Substring(0, grant.LastIndexOf("="c))
                Dim rights As String = grant.Substring(grant.LastIndexOf("="c) + 1)
                Dim objects As List(Of String) = FindObjects(target)
                If objects Is Nothing Then
                    errors.Add("Error: " & target & " : the object cannot be found")
                Else
                    For Each found As String In objects
                        output.Add(found & " : granted " & account & "=" & rights)
                    Next
                End If
            End If
        Next

        If outputLog IsNot Nothing Then IO.File.WriteAllLines(outputLog, output)
        If errorLog IsNot Nothing Then IO.File.WriteAllLines(errorLog, errors)
    End Sub

    ' The objects a "+file" line names, or Nothing when it is empty or does not exist.
    Private Function FindObjects(ByVal target As String) As List(Of String)
        If target.EndsWith("\*.*") Then
            Dim folder As String = target.Substring(0, target.Length - 4)
            If folder = "" OrElse Not IO.Directory.Exists(folder) Then Return Nothing
            Return IO.Directory.GetFiles(folder).Select(Function(f) folder & "\" & IO.Path.GetFileName(f)).ToList()
        End If
        If target = "" OrElse Not (IO.File.Exists(target) OrElse IO.Directory.Exists(target)) Then Return Nothing
        Return New List(Of String) From {target}
    End Function

End Module
