Imports Xunit

Public Class CSSetDefaultProfileTests
    ' The logon run: the account running it has a session on this machine, so the start records it
    ' in LoggedUser.txt beside the program.
    <Fact>
    Public Sub StartRecordsTheLoggedOnAccount()
        Dim path As String = IO.Path.Combine(TestDb.Folder, "..", "LoggedUser.txt")
        IO.File.Delete(path)

        CSSetDefaultProfile.Program.Main()

        Assert.Equal(Environment.UserName, IO.File.ReadAllText(path).Trim())
    End Sub

    ' A session of the account is found whatever the case of its name; an account without a session is not.
    <Fact>
    Public Sub ListUsersFindsOnlyLoggedOnAccounts()
        Assert.True(CSSetDefaultProfile.USERSESSION.ListUsers(Environment.MachineName, Environment.UserName.ToUpper()))
        Assert.False(CSSetDefaultProfile.USERSESSION.ListUsers(Environment.MachineName, "nobody-logged-on"))
    End Sub
End Class
