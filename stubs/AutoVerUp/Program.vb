' AutoVerUp.exe: a stand-in for the maker's update checker, whose update server can't be had.
' Usage: AutoVerUp.exe <version> [/quiet]. It compares <version> (e.g. "1.2.3") with the newest
' version named on this machine by GetSetting("DRALEZA", "Settings", "LatestVersion") and tells
' which is newer on stdout, and also by a MsgBox unless /quiet is given or the environment variable
' AUTOVERUP_QUIET or CI is set (Mono reports UserInteractive False, so there a display is asked for).
' Exit code: 0 same or given is newer, 1 a newer version exists, 2 no setting.
Module Program
    Function Main(args As String()) As Integer
        Dim quiet = args.Any(Function(a) a.Equals("/quiet", StringComparison.OrdinalIgnoreCase)) OrElse
            Environ("AUTOVERUP_QUIET") <> "" OrElse Environ("CI") <> ""
        Dim given = If(args.FirstOrDefault(Function(a) Not a.StartsWith("/")), "0")
        Dim latest = GetSetting("DRALEZA", "Settings", "LatestVersion", "").Trim()
        Dim code As Integer, msg As String
        If latest = "" Then
            code = 2 : msg = "No newest version is recorded on this machine (Settings\LatestVersion)."
        ElseIf Compare(latest, given) > 0 Then
            code = 1 : msg = "A newer version " & latest & " exists (this is " & given & ")."
        Else
            code = 0 : msg = "Version " & given & " is up to date (newest known " & latest & ")."
        End If
        Console.WriteLine(msg)
        If Not quiet AndAlso (Environment.UserInteractive OrElse Environ("DISPLAY") <> "") Then
            Try
                MsgBox(msg, If(code = 1, MsgBoxStyle.Exclamation, MsgBoxStyle.Information), "AutoVerUp")
            Catch ex As Exception ' no display
            End Try
        End If
        Return code
    End Function

    ' Compares dotted versions part by part as numbers; a missing part counts as 0.
    Private Function Compare(a As String, b As String) As Integer
        Dim x = a.Split("."c), y = b.Split("."c)
        For i = 0 To Math.Max(x.Length, y.Length) - 1
            Dim p = If(i < x.Length, Val(x(i)), 0), q = If(i < y.Length, Val(y(i)), 0)
            If p <> q Then Return If(p > q, 1, -1)
        Next
        Return 0
    End Function
End Module
