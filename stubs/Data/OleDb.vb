' Stand-in for System.Data.OleDb with the Jet/ACE provider (OleDbConnection, OleDbCommand,
' OleDbDataAdapter, OleDbDataReader, OleDbTransaction, OleDbParameterCollection, OleDbParameter):
' Jet cannot be had here and Mono's OleDb throws on every call. These classes sit in the global
' namespace, which Visual Basic searches before a file's Imports System.Data.OleDb, and hand the SQL
' (translated by JetSql) to SQLite through Mono.Data.Sqlite. The database is the SQLite file named
' by "Data Source" in the connection string (Windows backslashes allowed). Only the members that
' the suite calls are here.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public Class OleDbConnection
    Implements IDisposable

    Friend Db As SqliteConnection
    Private ReadOnly text As String

    Public Sub New(connectionString As String)
        text = connectionString
    End Sub

    Public ReadOnly Property ConnectionString As String
        Get
            Return text
        End Get
    End Property

    Public ReadOnly Property State As ConnectionState
        Get
            Return If(Db Is Nothing, ConnectionState.Closed, Db.State)
        End Get
    End Property

    ''' <summary>The SQLite file this connection opens.</summary>
    Friend Overridable Function FilePath() As String
        Dim b As New DbConnectionStringBuilder()
        b.ConnectionString = text
        Return JetSql.LocalPath(CStr(b("Data Source")))
    End Function

    Public Sub Open()
        If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
        Dim path As String = FilePath()
        If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Could not find file '" & path & "'.", path)
        JetSql.Register()
        Db = New SqliteConnection("Data Source=" & path)
        Db.Open()
        Using cmd As SqliteCommand = Db.CreateCommand()
            cmd.CommandText = "PRAGMA busy_timeout = 10000"
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Close()
        If Db IsNot Nothing Then Db.Dispose()
        Db = Nothing
    End Sub

    Public Function BeginTransaction() As OleDbTransaction
        Return New OleDbTransaction(Me)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class

Public Class OleDbTransaction
    Implements IDisposable

    Friend ReadOnly Inner As SqliteTransaction

    Friend Sub New(connection As OleDbConnection)
        Inner = connection.Db.BeginTransaction()
    End Sub

    Public Sub Commit()
        Inner.Commit()
    End Sub

    Public Sub Rollback()
        Inner.Rollback()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Inner.Dispose()
    End Sub
End Class

Public Class OleDbParameter
    Public Property ParameterName As String
    Public Property Value As Object
End Class

''' <summary>The values of the ? marks, in order (Jet binds them by position, not by name).</summary>
Public Class OleDbParameterCollection
    Friend ReadOnly Items As New List(Of OleDbParameter)

    Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
        Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
        Items.Add(p)
        Return p
    End Function
End Class

Public Class OleDbCommand
    Implements IDisposable

    Public Property CommandText As String
    Public Property Connection As OleDbConnection
    Public Property Transaction As OleDbTransaction
    Public ReadOnly Property Parameters As New OleDbParameterCollection()

    Public Sub New(cmdText As String, connection As OleDbConnection)
        CommandText = cmdText
        Me.Connection = connection
    End Sub

    ''' <summary>The SQLite command for the translated text, with the ? values bound.</summary>
    Friend Function Prepare() As SqliteCommand
        If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
            Throw New InvalidOperationException("ExecuteReader requires an open and available Connection.")
        End If
        Dim cmd As SqliteCommand = Connection.Db.CreateCommand()
        cmd.CommandText = JetSql.Translate(CommandText, Connection.Db)
        If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Inner
        For i As Integer = 0 To Parameters.Items.Count - 1
            cmd.Parameters.AddWithValue("@p" & i, JetSql.ToSql(Parameters.Items(i).Value))
        Next
        Return cmd
    End Function

    Public Function ExecuteNonQuery() As Integer
        Using cmd As SqliteCommand = Prepare()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function ExecuteReader() As OleDbDataReader
        Return New OleDbDataReader(Prepare().ExecuteReader())
    End Function

    ''' <summary>The first column of the first row; Nothing when there is no row.</summary>
    Public Function ExecuteScalar() As Object
        Using r As OleDbDataReader = ExecuteReader()
            Return If(r.Read(), r.GetValue(0), Nothing)
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

''' <summary>Reads rows with the types Jet gives: DATETIME as DateTime, YESNO as Boolean, Long as Integer.</summary>
Public Class OleDbDataReader
    Implements IDisposable

    Private ReadOnly r As SqliteDataReader
    Private ReadOnly types() As Type
    Private ReadOnly names() As String

    Friend Sub New(reader As SqliteDataReader)
        r = reader
        ReDim types(r.FieldCount - 1)
        ReDim names(r.FieldCount - 1)
        Dim expr As Integer = 1000
        For i As Integer = 0 To r.FieldCount - 1
            types(i) = JetSql.ClrType(r.GetDataTypeName(i))
            ' an expression without an alias is named Expr1000, Expr1001, ... as in Jet
            names(i) = r.GetName(i)
            If names(i).Contains("(") Then
                names(i) = "Expr" & expr
                expr += 1
            End If
        Next
    End Sub

    Public ReadOnly Property FieldCount As Integer
        Get
            Return r.FieldCount
        End Get
    End Property

    ''' <summary>The column's type by its declared type; Nothing for a computed column.</summary>
    Friend ReadOnly Property DeclaredType(i As Integer) As Type
        Get
            Return types(i)
        End Get
    End Property

    Public Function GetName(i As Integer) As String
        Return names(i)
    End Function

    Public Function Read() As Boolean
        Return r.Read()
    End Function

    Public Function IsDBNull(i As Integer) As Boolean
        Return r.IsDBNull(i)
    End Function

    Default Public ReadOnly Property Item(i As Integer) As Object
        Get
            Return GetValue(i)
        End Get
    End Property

    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return GetValue(Array.FindIndex(names, Function(n) n.Equals(name, StringComparison.OrdinalIgnoreCase)))
        End Get
    End Property

    Public Function GetValue(i As Integer) As Object
        If r.IsDBNull(i) Then Return DBNull.Value
        Dim t As Type = types(i)
        If t Is GetType(DateTime) Then
            Dim d As DateTime
            Try
                Return DateTime.FromOADate(r.GetDouble(i))
            Catch ex As InvalidCastException
                Return If(JetSql.TryDate(r.GetString(i), d), CObj(d), DBNull.Value)
            End Try
        End If
        Dim v As Object = r.GetValue(i)
        If t Is Nothing AndAlso TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
        If t Is Nothing OrElse t Is GetType(Boolean) Then Return v
        Return Convert.ChangeType(v, t, Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Sub Close()
        r.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        r.Dispose()
    End Sub
End Class

Public Class OleDbDataAdapter
    Public Property SelectCommand As OleDbCommand

    Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
        SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
    End Sub

    ''' <summary>Fills (or makes) the DataSet's table "Table", as DbDataAdapter does.</summary>
    Public Function Fill(dataSet As DataSet) As Integer
        If Not dataSet.Tables.Contains("Table") Then dataSet.Tables.Add("Table")
        Return Fill(dataSet.Tables("Table"))
    End Function

    ''' <summary>Adds the rows of the query to the table, adding the columns it lacks.</summary>
    Public Function Fill(dataTable As DataTable) As Integer
        Dim opened As Boolean = SelectCommand.Connection.State <> ConnectionState.Open
        If opened Then SelectCommand.Connection.Open()
        Try
            Dim rows As New List(Of Object())
            Using r As OleDbDataReader = SelectCommand.ExecuteReader()
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    For i As Integer = 0 To r.FieldCount - 1
                        row(i) = r.GetValue(i)
                    Next
                    rows.Add(row)
                End While
                Dim cols(r.FieldCount - 1) As DataColumn
                For i As Integer = 0 To r.FieldCount - 1
                    Dim name As String = r.GetName(i)
                    If dataTable.Columns.Contains(name) AndAlso Not cols.Contains(dataTable.Columns(name)) Then
                        cols(i) = dataTable.Columns(name)
                        Continue For
                    End If
                    Dim t As Type = r.DeclaredType(i)
                    If t Is Nothing Then
                        ' a computed column: the type of its values (text or double when they are mixed)
                        Dim seen = rows.Select(Function(x) x(i)).Where(Function(v) Not TypeOf v Is DBNull).Select(Function(v) v.GetType()).Distinct().ToList()
                        t = If(seen.Count = 1, seen(0), If(seen.Contains(GetType(String)), GetType(String), If(seen.Contains(GetType(Double)), GetType(Double), GetType(Object))))
                    End If
                    Dim unique As String = name
                    Dim k As Integer = 0
                    While dataTable.Columns.Contains(unique)
                        k += 1
                        unique = name & k
                    End While
                    cols(i) = dataTable.Columns.Add(unique, t)
                Next
                For Each row As Object() In rows
                    Dim dr As DataRow = dataTable.NewRow()
                    For i As Integer = 0 To row.Length - 1
                        dr(cols(i)) = row(i)
                    Next
                    dataTable.Rows.Add(dr)
                Next
                dataTable.AcceptChanges()
            End Using
            Return rows.Count
        Finally
            If opened Then SelectCommand.Connection.Close()
        End Try
    End Function
End Class
