' Stand-in for the VB run-time's Shell, which on Windows hands a batch file to the command
' interpreter; under Mono it only starts programs. Here a batch file's commands are run through the
' machine's own shell as Windows would run them: lines end in LF+CR, backslash is the path
' separator, words are quoted, ">" redirects and "ren a b" renames. Anything else, and everything
' on Windows, is handed on to the run-time's Shell.
Module ShellStub
    Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        Dim bat As String = PathName.Trim(""""c)
        If System.IO.Path.VolumeSeparatorChar = ":"c Or Not bat.ToLower().EndsWith(".bat") Then
            Return Interaction.Shell(PathName, Style, Wait, Timeout)
        End If
        Dim script As New System.Text.StringBuilder()
        For Each line As String In System.IO.File.ReadAllText(bat).Split(Chr(10), Chr(13))
            line = line.Replace("\", "/").Replace("%%", "%")
            If line.ToLower().StartsWith("ren ") Then line = "mv " & line.Substring(4)
            script.Append(line).Append(Chr(10))
        Next
        Dim p As New Process()
        p.StartInfo = New ProcessStartInfo("/bin/sh", "-s") With {.UseShellExecute = False, .RedirectStandardInput = True}
        p.Start()
        p.StandardInput.Write(script.ToString())
        p.StandardInput.Close()
        ' As the run-time's Shell: 0 once a waited-for run has ended, else the process ID.
        If Wait AndAlso p.WaitForExit(Timeout) Then Return 0
        Return p.Id
    End Function
End Module
