Imports Xunit

''' <summary>
''' The jobs that rest on Windows itself, run through Common and Ping over the Windows stand-ins
''' (stubs/native, stubs/Wmi). Needs root, as the CI has: it makes Linux accounts and writes
''' Mono's machine registry.
''' </summary>
Public Class WindowsTests

    <Fact>
    Public Sub CheckUserTellsAdministratorsFromOtherAccounts()
        Dim madeGroup As Boolean = Run("getent", "group Administrators") <> 0
        If madeGroup Then Run("groupadd", "Administrators")
        Run("useradd", "-G Administrators pcstestadmin")
        Run("useradd", "pcstestkid")
        Try
            Dim c As New EvleVel.Common()
            Assert.True(c.CheckUser("pcstestadmin", "Administrators"))
            Assert.False(c.CheckUser("pcstestkid", "Administrators"))
        Finally
            Run("userdel", "pcstestadmin")
            Run("userdel", "pcstestkid")
            If madeGroup Then Run("groupdel", "Administrators")
        End Try
    End Sub

    <Fact>
    Public Sub MakeRoundedFormGivesTheFormARoundedRegion()
        Dim f As Form = New Form With {.Width = 200, .Height = 100}
        Using f
            EvleVel.Common.MakeRoundedForm(f)
            Assert.True(f.Region.IsVisible(100, 50))
            Assert.False(f.Region.IsVisible(0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub WriteToRegistryLeavesTheRunValue()
        Const run As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(run)
            key.DeleteValue("EvreRen", False)
        End Using
        Dim c As New EvleVel.Common()
        c.WriteToRegistry()
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(run)
            Assert.Equal(Application.StartupPath & "\EvreRen.exe", key.GetValue("EvreRen"))
        End Using
        Assert.Equal(Application.StartupPath & "\EvreRen.exe", c.QueryValue(EvleVel.Common.HKEY_LOCAL_MACHINE, run, "EvreRen"))
    End Sub

    <Fact>
    Public Sub PingAnswersFromThisMachine()
        Assert.Equal(1, New EvleVel.Ping().SendEcho(System.Net.IPAddress.Parse("127.0.0.1")))
    End Sub
End Class
