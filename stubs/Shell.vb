' Stand-in for Visual Basic's Shell, which under Mono cannot start a .bat file. The project compiles
' it only where the OS is not Windows, so a Windows build keeps the real Shell. It hands the batch
' file to cmd.sh, the stand-in for the Windows command interpreter placed beside the program, and
' returns at once, as Shell does.
Module ShellStandIn
    Public Function Shell(ByVal PathName As String) As Integer
        Dim interpreter As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "cmd.sh")
        Dim start As New ProcessStartInfo("sh", """" & interpreter & """ """ & PathName & """")
        start.UseShellExecute = False
        Return Process.Start(start).Id
    End Function
End Module
