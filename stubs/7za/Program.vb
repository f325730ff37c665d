' Stand-in for 7-Zip's command-line 7za.exe, which can't be had on this machine: it hands its
' arguments on to the system's 7za (Debian's p7zip-full), which writes to this program's output and
' error output, and returns its exit code.
Module Program

    Function Main(args As String()) As Integer
        Dim psi As New ProcessStartInfo("7za", String.Join(" ", args.Select(Function(a) """" & a & """")))
        psi.UseShellExecute = False
        Using p As Process = Process.Start(psi)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

End Module
