' Stand-in for System.Data.SqlClient (SqlConnection, SqlCommand, SqlDataAdapter, SqlDataReader,
' SqlTransaction) as the update-server functions of Common use it: SQL Server cannot be had here, so
' the update server's database is a SQLite file on this machine, run by the same code as the Jet
' stand-in (OleDb.vb, JetSql.vb). A SQL Server connection string
' "...;Initial Catalog=<db>;Data Source=<server>" names the file
' <Application.StartupPath>\Database\<db>.mdb. The server serves this machine alone: <server> opens when it
' is localhost, this machine's name, an address of 127.0.0.0/8 or of one of its interfaces, and otherwise
' fails as a connection to an unreachable server does (MstServerList and the UpdateServer setting point
' it at this machine, 127.0.0.1).
Imports System.Data.Common

Public Class SqlConnection
    Inherits OleDbConnection

    Public Sub New(connectionString As String)
        MyBase.New(connectionString)
    End Sub

    Friend Overrides Function FilePath() As String
        Dim b As New DbConnectionStringBuilder()
        b.ConnectionString = ConnectionString
        If Not ThisMachine(CStr(b("Data Source"))) Then Throw New Exception("A network-related error occurred while establishing a connection to SQL Server: the server '" & CStr(b("Data Source")) & "' was not found or was not accessible.")
        Return JetSql.LocalPath(IO.Path.Combine(Application.StartupPath, "Database", CStr(b("Initial Catalog")) & ".mdb"))
    End Function

    Private Shared Function ThisMachine(server As String) As Boolean
        Dim ip As Net.IPAddress = Nothing
        If Not Net.IPAddress.TryParse(server, ip) Then Return String.Equals(server, "localhost", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(server, Environment.MachineName, StringComparison.OrdinalIgnoreCase)
        Return Net.IPAddress.IsLoopback(ip) OrElse Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces().Any(Function(n) n.GetIPProperties().UnicastAddresses.Any(Function(a) a.Address.Equals(ip)))
    End Function

    Public Shadows Function BeginTransaction() As SqlTransaction
        Return New SqlTransaction(Me)
    End Function
End Class

Public Class SqlTransaction
    Inherits OleDbTransaction

    Friend Sub New(connection As SqlConnection)
        MyBase.New(connection)
    End Sub
End Class

Public Class SqlCommand
    Inherits OleDbCommand

    Public Sub New(cmdText As String, connection As SqlConnection)
        MyBase.New(cmdText, connection)
    End Sub

    Public Shadows Function ExecuteReader() As SqlDataReader
        Return New SqlDataReader(Prepare().ExecuteReader())
    End Function
End Class

Public Class SqlDataReader
    Inherits OleDbDataReader

    Friend Sub New(reader As Mono.Data.Sqlite.SqliteDataReader)
        MyBase.New(reader)
    End Sub
End Class

Public Class SqlDataAdapter
    Inherits OleDbDataAdapter

    Public Sub New(selectCommandText As String, selectConnection As SqlConnection)
        MyBase.New(selectCommandText, selectConnection)
    End Sub
End Class
