Imports Xunit

Public Class EvleVelTests
    ' Clicks the Live Update window's Next button (as the user does), answering any message box it
    ' raises with OK; returns the window's status line and the messages shown.
    Private Shared Function ClickNext(ByRef messages As String) As String
        Dim shown As String = ""
        Using f As New EvleVel.frmLiveUpdate(), t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                                       shown &= CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m))
                                       m.Close()
                                   Next
                               End Sub
            f.Show()
            t.Start()
            f.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Next").PerformClick()
            messages = shown
            Return f.Controls.OfType(Of Label)().Single().Text
        End Using
    End Function

    ' Two update servers: the primary does not answer, the other (this machine) does. The primary is
    ' the limited broadcast address 255.255.255.255: the system refuses an echo to it (no broadcast
    ' permission on the socket), so it fails at once and nothing leaves this machine, while every
    ' 127.x address would answer. Next keeps the answering server and Pinging.txt logs both, each
    ' with its own result. Six servers tried before (all of strOldServer set) are left out of the list.
    <Fact>
    Public Sub NextPicksTheAnsweringServerAndLogsBoth()
        TestDb.Fresh()
        EvleVel.Common.IPADD = Nothing
        For i As Integer = 0 To 5
            EvleVel.Common.strOldServer(i) = "10.0.0." & i
        Next
        TestDb.Exec("UPDATE MstServerList SET ServerURL = '255.255.255.255', SQLDataSource = 'Silent'")
        TestDb.Exec("INSERT INTO MstServerList (ServerURL, SQLDataSource, SQLUserID, SQLPassword, SQLDatabaseName, IsPrimary) VALUES ('127.0.0.1', 'localhost', 'sa', 'pw', 'PCS', False)")
        Dim log As String = IO.Path.Combine(Application.StartupPath, "Pinging.txt")
        IO.File.Delete(log)
        Dim messages As String = ""

        Dim status As String = ClickNext(messages)
        Array.Clear(EvleVel.Common.strOldServer, 0, 6)

        Assert.Equal("127.0.0.1", EvleVel.Common.IPADD)
        Assert.Contains("reached: 127.0.0.1", status)
        Dim lines As String() = IO.File.ReadAllLines(log)
        Assert.Equal("IP ADDRESS 1 : Silent  --  0", lines(0))
        Assert.Equal("IP ADDRESS 2 : localhost  --  1", lines(1))
        Assert.Equal("", messages)
    End Sub

    ' The primary does not answer (as above) and its database is missing; 127.0.0.2, on this machine,
    ' answers: Next connects to that server and its own database, and names it.
    <Fact>
    Public Sub NextConnectsToTheServerThePingsChose()
        TestDb.Fresh()
        TestDb.Exec("UPDATE MstServerList SET ServerURL = '255.255.255.255', SQLDataSource = 'primary.invalid', SQLDatabaseName = 'Missing'")
        TestDb.Exec("INSERT INTO MstServerList (ServerURL, SQLDataSource, SQLUserID, SQLPassword, SQLDatabaseName, IsPrimary) VALUES ('127.0.0.2', '127.0.0.2', 'sa', 'pw', 'PCS', False)")
        Dim messages As String = ""

        Assert.Equal("Update server reached: 127.0.0.2.", ClickNext(messages))
        Assert.Equal("", messages)
    End Sub

    ' No server answers (the primary, whose database is this machine's, is left unopened): Next says so.
    <Fact>
    Public Sub NoAnsweringServerIsNotReached()
        TestDb.Fresh()
        TestDb.Exec("UPDATE MstServerList SET ServerURL = '255.255.255.255'")
        Dim messages As String = ""

        Assert.Equal("The update server could not be reached.", ClickNext(messages))
        Assert.Equal("", messages)
    End Sub

    ' The update server's database cannot be opened: Next tells the user that updates cannot be
    ' checked now, and the window stays usable.
    <Fact>
    Public Sub FailedConnectionShowsTheUpdateMessage()
        TestDb.Fresh()
        TestDb.Exec("UPDATE MstServerList SET SQLDatabaseName = 'Missing'")
        Dim messages As String = ""

        Dim status As String = ClickNext(messages)

        Assert.Contains("cannot currently check for new updates", messages)
        Assert.Contains("could not be reached", status)
    End Sub
End Class
