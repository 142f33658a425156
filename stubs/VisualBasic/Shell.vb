' Stand-in for Microsoft.VisualBasic's Shell, compiled into DatabaseUpdate off Windows only:
' Mono's Shell throws FileNotFoundException "File not found." for ".\cmd.bat". This one runs the
' batch file with sh, so its gfix line runs; the cd lines to Windows folders fail without harm.
Module ShellStandIn
    Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus,
                   Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        Dim batch As Process = Process.Start(New ProcessStartInfo("sh", """" & PathName.Replace("\", "/") & """") With {.UseShellExecute = False})
        If Wait Then batch.WaitForExit(Timeout)
        Return batch.Id
    End Function
End Module
