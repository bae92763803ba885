''' <summary>What several test classes share: running one of this machine's tools.</summary>
Friend Module Tools

    ''' <summary>Runs the tool to its end and gives its exit code.</summary>
    Friend Function Run(ByVal file As String, ByVal args As String) As Integer
        Using p As Process = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function
End Module
