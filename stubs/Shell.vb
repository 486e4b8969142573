' Stand-in for Microsoft.VisualBasic's Shell where the OS is not Windows: there Shell can't start a
' batch file. Form1's Shell call binds to this module, as it stands in the program's own namespace.
' It reads the batch file as the Windows command interpreter reads the lines Form1 writes:
' "@ECHO OFF" is passed over; each other line is a command and its arguments, quotes removed and
' "%%" read as "%"; the command runs as <command>.exe from the current folder (case ignored).
' Like Shell, it returns the process id, or waits for the commands to end and returns 0 when Wait is set.
Module ShellStandIn

    Function Shell(ByVal PathName As String, ByVal Style As AppWinStyle, Optional ByVal Wait As Boolean = False) As Integer
        Dim id As Integer = 0
        For Each line As String In IO.File.ReadAllLines(PathName)
            If line.Trim() = "" OrElse line.Trim().ToUpperInvariant() = "@ECHO OFF" Then Continue For
            Dim words As New List(Of String)
            For Each match As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(line, "(?:""[^""]*""|[^\s""])+")
                words.Add(match.Value.Replace("""", "").Replace("%%", "%"))
            Next
            Dim command As String = IO.Directory.GetFiles(Environment.CurrentDirectory).First(Function(f) String.Equals(IO.Path.GetFileName(f), words(0) + ".exe", StringComparison.OrdinalIgnoreCase))
            Dim arguments As String = String.Join(" ", words.Skip(1).Select(Function(w) """" + w + """"))
            Dim started As Process = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False})
            id = started.Id
            If Wait Then started.WaitForExit()
        Next
        Return If(Wait, 0, id)
    End Function
End Module
