' Test helper: a fresh copy of the suite's database for each test. It makes
' <StartupPath>\Database\PCS.mdb (a SQLite file, see stubs/Data) anew from the shipped PCS.sql and
' runs Jet SQL on it through the OleDb stand-in, as the programs do.
Public NotInheritable Class TestDb
    Private Shared constr As String

    <Runtime.InteropServices.DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    ''' <summary>
    ''' Application.StartupPath is the folder of the process's first argument, which under dotnet test
    ''' is the SDK's test host; Mono is told the tests' own folder (tests/bin) instead, where the
    ''' programs' files are, so that Common finds Database\PCS.mdb there.
    ''' </summary>
    Shared Sub New()
        mono_runtime_set_main_args(1, {IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tests.dll")})
    End Sub

    Public Shared ReadOnly Property Folder As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "Database")
        End Get
    End Property

    ''' <summary>Makes Database\PCS.mdb anew from Database\PCS.sql; returns a Common connected to it.</summary>
    Public Shared Function Fresh() As EvleVel.Common
        If Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE") Is Nothing Then
            Environment.SetEnvironmentVariable("PROCESSOR_ARCHITECTURE", "AMD64")
        End If
        Dim mdb As String = IO.Path.Combine(Folder, "PCS.mdb")
        IO.File.Delete(mdb)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & mdb)
            cn.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = cn.CreateCommand()
                cmd.CommandText = IO.File.ReadAllText(IO.Path.Combine(Folder, "PCS.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim c As New EvleVel.Common()
        c.Setconnection()
        constr = c.constr
        Return c
    End Function

    ''' <summary>Runs a Jet SQL statement on the database of the last Fresh().</summary>
    Public Shared Sub Exec(sql As String)
        Using cn As New OleDbConnection(constr)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>First column of the first row of a Jet SQL query (Nothing when there is no row).</summary>
    Public Shared Function Scalar(sql As String) As Object
        Using cn As New OleDbConnection(constr)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
