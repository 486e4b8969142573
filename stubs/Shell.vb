' Stand-in for Microsoft.VisualBasic's Shell where the OS is not Windows: there Shell can't start a
' batch file. Form1's Shell call binds to this module, as it stands in the program's own namespace.
' It reads the batch file as the Windows command interpreter reads the lines Form1 writes:
' "@ECHO OFF" is passed over; each other line is a command and its arguments, quotes removed and
' "%%" read as "%"; the command runs as <command>.exe from the current folder (case ignored).
' Like Shell, it returns the process id without waiting.
Module ShellStandIn

    Function Shell(ByVal PathName As String, ByVal Style As AppWinStyle) As Integer
        Dim id As Integer = 0
        For Each line As String In IO.File.ReadAllLines(PathName)
            If line.Trim() = "" OrElse line.Trim().ToUpperInvariant() = "@ECHO OFF" Then Continue For
            Dim words As New List(Of String)
            For Each match As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(line, "(?:""[^""]*""|[^\s""])+")
                words.Add(match.Value.Replace("""", "").Replace("%%", "%"))
            Next
            Dim command As String = IO.Directory.GetFiles(Environment.CurrentDirectory).First(Function(f) String.Equals(IO.Path.GetFileName(f), words(0) + ".exe", StringComparison.OrdinalIgnoreCase))
            Dim arguments As String = String.Join(" ", words.Skip(1).Select(Function(w) """" + w + """"))
            id = Process.Start(New ProcessStartInfo(command, arguments) With {.UseShellExecute = False}).Id
        Next
        Return id
    End Function
End Module
