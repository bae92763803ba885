' Stand-in for the .NET Framework's InstallUtil.exe, the host that runs an assembly's installers
' (005 Installer1, <RunInstaller(True)>):  InstallUtil [/u] [/NAME=value ...] assembly.dll
' Mono's own installutil.exe cannot serve it: it refuses every /NAME=value argument, never gives the
' installer its Context, and Mono's InstallContext keeps the "/" in a parameter's name and lower-cases
' its value. So this host parses the command line as InstallUtil does (Context.Parameters("DIR")),
' and raises the installer's events in InstallUtil's order through the installer's own On... methods
' (under Mono, Installer.Install/Commit/Uninstall raise none): install = BeforeInstall, Install,
' AfterInstall, then Committing, Commit, Committed, or on a failure BeforeRollback, Rollback,
' AfterRollback; uninstall = BeforeUninstall, Uninstall, AfterUninstall.
Imports System.Configuration.Install
Imports System.Reflection

Public Module InstallUtil

    Public Function Main(ByVal args As String()) As Integer
        Dim uninstall As Boolean = args.Any(Function(a) {"/u", "-u", "/uninstall", "-uninstall"}.Contains(a.ToLower()))
        Dim params = args.Where(Function(a) a.StartsWith("/") OrElse a.StartsWith("-")).ToArray()
        Dim file As String = args.FirstOrDefault(Function(a) Not a.StartsWith("/") AndAlso Not a.StartsWith("-"))
        If file Is Nothing Then
            Console.Error.WriteLine("Usage: InstallUtil [/u] [/NAME=value ...] assembly.dll")
            Return 1
        End If
        Try
            For Each t As Type In Assembly.LoadFrom(IO.Path.GetFullPath(file)).GetTypes()
                Dim ra = CType(Attribute.GetCustomAttribute(t, GetType(ComponentModel.RunInstallerAttribute)), ComponentModel.RunInstallerAttribute)
                If t.IsSubclassOf(GetType(Installer)) AndAlso ra IsNot Nothing AndAlso ra.RunInstaller Then
                    Run(CType(Activator.CreateInstance(t), Installer), params, uninstall)
                End If
            Next
        Catch ex As Exception
            Console.Error.WriteLine("InstallUtil: " & If(ex.InnerException, ex).ToString())
            Return 1
        End Try
        Console.WriteLine("The " & If(uninstall, "uninstall", "install") & " has completed.")
        Return 0
    End Function

    ''' <summary>Runs one installer as the host does, with the Context that /NAME=value arguments give.</summary>
    Public Sub Run(ByVal inst As Installer, ByVal params As IEnumerable(Of String), ByVal uninstall As Boolean)
        inst.Context = New InstallContext(Nothing, New String() {})
        For Each p As String In params
            Dim kv As String() = p.Substring(1).Split(New Char() {"="c}, 2)
            inst.Context.Parameters(kv(0)) = If(kv.Length = 2, kv(1), "true")
        Next
        Dim state As New Hashtable
        If uninstall Then
            Steps(inst, state, "OnBeforeUninstall", "Uninstall", "OnAfterUninstall")
            Return
        End If
        Try
            Steps(inst, state, "OnBeforeInstall", "Install", "OnAfterInstall")
        Catch
            Steps(inst, state, "OnBeforeRollback", "Rollback", "OnAfterRollback")
            Throw
        End Try
        Steps(inst, state, "OnCommitting", "Commit", "OnCommitted")
    End Sub

    Private Sub Steps(ByVal inst As Installer, ByVal state As IDictionary, ByVal ParamArray names As String())
        For Each name As String In names
            GetType(Installer).GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(inst, New Object() {state})
        Next
    End Sub
End Module
