' Stand-in for the Jet/ACE database engine behind System.Data.OleDb (and for SQL Server behind
' System.Data.SqlClient): the SQL that the suite sends is translated here into SQLite's dialect and
' run by SQLite through Mono.Data.Sqlite. Dates are kept as Jet keeps them, as day numbers (OLE
' Automation dates, 1 = 31 Dec 1899, the fraction is the time), so they compare and subtract as in
' Jet; DATETIME columns are read back as DateTime, YESNO columns as Boolean (True is -1 as in Jet).
' Only the Jet constructs that the suite's SQL uses are translated:
'   #date# literals, DELETE * FROM, Yes/No/True/False, [bracketed names], "text" literals, ? parameters,
'   Format(x,'fmt') with VBA date formats, Now / Now() / Date(), DateDiff, DateAdd, IsNull, IIf, UCase,
'   LCase, Int, the text join &, and a text value written into or compared with a DATETIME or YESNO column (converted as
'   Jet converts it). Parenthesised joins, FROM(table), HAVING(x) and date subtraction inside Sum()
'   are SQLite already.
Imports System.Globalization
Imports System.Text
Imports Mono.Data.Sqlite

Friend Module JetSql

    Private ReadOnly Renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"format", "jet_format"}, {"datediff", "jet_datediff"}, {"dateadd", "jet_dateadd"},
        {"now", "jet_now"}, {"date", "jet_date"}, {"isnull", "jet_isnull"}, {"int", "jet_int"},
        {"ucase", "upper"}, {"lcase", "lower"}}

    Private ReadOnly Schemas As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.Ordinal)
    Private registered As Boolean

    Private Enum Kind
        Space
        Word
        Name
        Text
        DateLit
        Number
        Param
        Symbol
    End Enum

    Private Class Tok
        Public K As Kind
        Public S As String
        Public Sub New(k As Kind, s As String)
            Me.K = k
            Me.S = s
        End Sub
    End Class

    ''' <summary>Registers the jet_* SQL functions with SQLite (once, before the first connection).</summary>
    Friend Sub Register()
        If registered Then Return
        registered = True
        For Each t As Type In {GetType(JetFormatFn), GetType(JetDateDiffFn), GetType(JetDateAddFn),
                               GetType(JetNowFn), GetType(JetDateFn), GetType(JetIsNullFn), GetType(JetIntFn)}
            SqliteFunction.RegisterFunction(t)
        Next
    End Sub

    ''' <summary>The database file named by a connection string, with Windows backslashes made local.</summary>
    Friend Function LocalPath(path As String) As String
        Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    ''' <summary>Translates one Jet SQL statement for SQLite; ? parameters become @p0, @p1, ...</summary>
    Friend Function Translate(sql As String, db As SqliteConnection) As String
        Dim toks As List(Of Tok) = Tokenize(sql)
        Dim columns As Dictionary(Of String, String) = ColumnTypes(db)
        Dim out As New List(Of Tok)
        Dim nParam As Integer = 0
        For i As Integer = 0 To toks.Count - 1
            Dim t As Tok = toks(i)
            Select Case t.K
                Case Kind.Word
                    Dim nxt As Tok = NextTok(toks, i)
                    Dim prv As Tok = PrevTok(out, out.Count)
                    Dim w As String = t.S.ToLowerInvariant()
                    If prv IsNot Nothing AndAlso prv.S = "." Then
                        out.Add(t)
                    ElseIf nxt IsNot Nothing AndAlso nxt.S = "(" AndAlso Renamed.ContainsKey(w) Then
                        out.Add(New Tok(Kind.Word, Renamed(w)))
                    ElseIf w = "yes" OrElse w = "true" Then
                        out.Add(New Tok(Kind.Number, "-1"))
                    ElseIf w = "no" OrElse w = "false" Then
                        out.Add(New Tok(Kind.Number, "0"))
                    ElseIf w = "now" Then
                        out.Add(New Tok(Kind.Word, "jet_now()"))
                    ElseIf w = "delete" AndAlso nxt IsNot Nothing AndAlso nxt.S = "*" Then
                        out.Add(t)
                        nxt.K = Kind.Space
                        nxt.S = ""
                    Else
                        out.Add(t)
                    End If
                Case Kind.DateLit
                    out.Add(New Tok(Kind.Number, ToNumber(ParseDate(t.S))))
                Case Kind.Param
                    out.Add(New Tok(Kind.Param, "@p" & nParam))
                    nParam += 1
                Case Kind.Symbol
                    out.Add(If(t.S = "&", New Tok(Kind.Symbol, "||"), t))
                Case Else
                    out.Add(t)
            End Select
        Next
        ConvertTexts(out, columns)
        Dim sb As New StringBuilder()
        For Each t As Tok In out
            Select Case t.K
                Case Kind.Text : sb.Append("'"c).Append(t.S.Replace("'", "''")).Append("'"c)
                Case Kind.Name : sb.Append(""""c).Append(t.S.Replace("""", """""")).Append(""""c)
                Case Else : sb.Append(t.S)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' A text literal that goes into, or is compared with, a DATETIME or YESNO column becomes the
    ''' value Jet would store: INSERT INTO t (a, b) VALUES ('x', 'y') pairs by position, and
    ''' col = 'x' / col &lt; 'x' ... (SET, WHERE) by the column before or after the operator.
    ''' </summary>
    Private Sub ConvertTexts(toks As List(Of Tok), columns As Dictionary(Of String, String))
        Dim sig As List(Of Tok) = toks.Where(Function(x) x.K <> Kind.Space).ToList()
        For i As Integer = 0 To sig.Count - 1
            If sig(i).K <> Kind.Text Then Continue For
            Dim col As Tok = Nothing
            If i >= 2 AndAlso IsCompare(sig(i - 1)) Then
                col = sig(i - 2)
            ElseIf i + 2 < sig.Count AndAlso IsCompare(sig(i + 1)) Then
                col = sig(i + 2)
            End If
            If col IsNot Nothing Then ConvertText(sig(i), col.S, columns)
        Next
        ' INSERT INTO t (c1, c2, ...) VALUES (v1, v2, ...)
        Dim at As Integer = sig.FindIndex(Function(x) x.K = Kind.Word AndAlso x.S.Equals("values", StringComparison.OrdinalIgnoreCase))
        If at < 0 OrElse sig.Count < 3 OrElse Not sig(0).S.Equals("insert", StringComparison.OrdinalIgnoreCase) Then Return
        Dim names As New List(Of String)
        Dim j As Integer = sig.FindIndex(Function(x) x.S = "(") + 1
        While j > 0 AndAlso j < at AndAlso sig(j).S <> ")"
            If sig(j).K = Kind.Word OrElse sig(j).K = Kind.Name Then names.Add(sig(j).S)
            j += 1
        End While
        Dim n As Integer = 0, depth As Integer = 0, lone As Boolean = True, value As Tok = Nothing
        For k As Integer = at + 1 To sig.Count - 1
            Dim s As String = sig(k).S
            If s = "(" Then
                depth += 1
                If depth = 1 Then Continue For
            ElseIf s = ")" Then
                depth -= 1
            End If
            If depth = 0 OrElse (depth = 1 AndAlso s = ",") Then
                If lone AndAlso value IsNot Nothing AndAlso value.K = Kind.Text AndAlso n < names.Count Then ConvertText(value, names(n), columns)
                n += 1
                lone = True
                value = Nothing
                If depth = 0 Then Exit For
            ElseIf value Is Nothing Then
                value = sig(k)
            Else
                lone = False
            End If
        Next
    End Sub

    Private Function IsCompare(t As Tok) As Boolean
        Return t.K = Kind.Symbol AndAlso (t.S = "=" OrElse t.S = "<>" OrElse t.S = "<" OrElse t.S = ">" OrElse t.S = "<=" OrElse t.S = ">=")
    End Function

    Private Sub ConvertText(t As Tok, column As String, columns As Dictionary(Of String, String))
        Dim type As String = Nothing
        If Not columns.TryGetValue(column, type) Then Return
        Select Case ClrType(type)
            Case GetType(DateTime)
                Dim d As DateTime
                If TryDate(t.S, d) Then
                    t.K = Kind.Number
                    t.S = ToNumber(d)
                End If
            Case GetType(Boolean)
                Select Case t.S.Trim().ToLowerInvariant()
                    Case "true", "yes", "on", "-1", "1"
                        t.K = Kind.Number : t.S = "-1"
                    Case "false", "no", "off", "0"
                        t.K = Kind.Number : t.S = "0"
                End Select
        End Select
    End Sub

    ''' <summary>Column name -> declared type of every table in the database (read once per file).</summary>
    Private Function ColumnTypes(db As SqliteConnection) As Dictionary(Of String, String)
        Dim map As Dictionary(Of String, String) = Nothing
        SyncLock Schemas
            If Schemas.TryGetValue(db.ConnectionString, map) Then Return map
        End SyncLock
        map = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim tables As New List(Of String)
        Using cmd As SqliteCommand = db.CreateCommand()
            cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table'"
            Using r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    tables.Add(r.GetString(0))
                End While
            End Using
            For Each table As String In tables
                cmd.CommandText = "PRAGMA table_info(""" & table & """)"
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        map(r.GetString(1)) = r.GetString(2)
                    End While
                End Using
            Next
        End Using
        If map.Count > 0 Then
            SyncLock Schemas
                Schemas(db.ConnectionString) = map
            End SyncLock
        End If
        Return map
    End Function

    ''' <summary>The .NET type Jet gives a column of this declared type (Nothing: by its value).</summary>
    Friend Function ClrType(declared As String) As Type
        Dim t As String = If(declared, "").ToUpperInvariant()
        If t = "" Then Return Nothing
        If t.Contains("DATE") OrElse t.Contains("TIME") Then Return GetType(DateTime)
        If t.Contains("BIT") OrElse t.Contains("YESNO") OrElse t.Contains("BOOL") Then Return GetType(Boolean)
        If t.Contains("CURRENCY") OrElse t.Contains("MONEY") Then Return GetType(Decimal)
        If t.Contains("INT") OrElse t.Contains("COUNTER") OrElse t.Contains("LONG") Then Return GetType(Integer)
        If t.Contains("REAL") OrElse t.Contains("DOUBLE") OrElse t.Contains("FLOAT") OrElse t.Contains("NUMERIC") Then Return GetType(Double)
        Return GetType(String)
    End Function

    ' ---- values ---------------------------------------------------------------------------------

    Friend Function ToNumber(d As DateTime) As String
        Return d.ToOADate().ToString("R", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A #...# literal: US order (m/d/y) first as in Jet, then the local order.</summary>
    Private Function ParseDate(s As String) As DateTime
        Dim d As DateTime
        If DateTime.TryParse(s.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        If DateTime.TryParse(s.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Throw New FormatException("Syntax error in date in query expression '#" & s & "#'.")
    End Function

    ''' <summary>A text that Jet takes as a date: local order first, then US order.</summary>
    Friend Function TryDate(s As String, ByRef d As DateTime) As Boolean
        Return DateTime.TryParse(s.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse
               DateTime.TryParse(s.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    ''' <summary>A SQL value taken as a date, as Jet does: a day number, or a text holding a date.</summary>
    Friend Function AsDate(v As Object, ByRef d As DateTime) As Boolean
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
        If TypeOf v Is String Then Return TryDate(CStr(v), d)
        d = DateTime.FromOADate(Convert.ToDouble(v, CultureInfo.InvariantCulture))
        Return True
    End Function

    ''' <summary>A .NET value bound to a ? parameter, stored as Jet stores it.</summary>
    Friend Function ToSql(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return CDate(v).ToOADate()
        If TypeOf v Is Boolean Then Return If(CBool(v), -1, 0)
        Return v
    End Function

    ' ---- tokens ---------------------------------------------------------------------------------

    Private Function NextTok(toks As List(Of Tok), i As Integer) As Tok
        For j As Integer = i + 1 To toks.Count - 1
            If toks(j).K <> Kind.Space Then Return toks(j)
        Next
        Return Nothing
    End Function

    Private Function PrevTok(toks As List(Of Tok), i As Integer) As Tok
        For j As Integer = i - 1 To 0 Step -1
            If toks(j).K <> Kind.Space Then Return toks(j)
        Next
        Return Nothing
    End Function

    Private Function Tokenize(sql As String) As List(Of Tok)
        Dim toks As New List(Of Tok)
        Dim i As Integer = 0
        While i < sql.Length
            Dim c As Char = sql(i)
            Dim j As Integer = i + 1
            If Char.IsWhiteSpace(c) Then
                While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                    j += 1
                End While
                toks.Add(New Tok(Kind.Space, " "))
            ElseIf c = "'"c OrElse c = """"c Then
                Dim sb As New StringBuilder()
                While j < sql.Length
                    If sql(j) = c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = c Then
                            sb.Append(c)
                            j += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(sql(j))
                    j += 1
                End While
                toks.Add(New Tok(Kind.Text, sb.ToString()))
                j += 1
            ElseIf c = "["c Then
                j = sql.IndexOf("]"c, i)
                toks.Add(New Tok(Kind.Name, sql.Substring(i + 1, j - i - 1)))
                j += 1
            ElseIf c = "#"c AndAlso sql.IndexOf("#"c, j) > 0 Then
                j = sql.IndexOf("#"c, j)
                toks.Add(New Tok(Kind.DateLit, sql.Substring(i + 1, j - i - 1)))
                j += 1
            ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                    j += 1
                End While
                toks.Add(New Tok(Kind.Word, sql.Substring(i, j - i)))
            ElseIf Char.IsDigit(c) Then
                While j < sql.Length AndAlso (Char.IsDigit(sql(j)) OrElse sql(j) = "."c)
                    j += 1
                End While
                toks.Add(New Tok(Kind.Number, sql.Substring(i, j - i)))
            ElseIf c = "?"c Then
                toks.Add(New Tok(Kind.Param, "?"))
            ElseIf j < sql.Length AndAlso (sql.Substring(i, 2) = "<>" OrElse sql.Substring(i, 2) = "<=" OrElse sql.Substring(i, 2) = ">=") Then
                j += 1
                toks.Add(New Tok(Kind.Symbol, sql.Substring(i, 2)))
            Else
                toks.Add(New Tok(Kind.Symbol, c.ToString()))
            End If
            i = j
        End While
        Return toks
    End Function

    ' ---- VBA Format() ---------------------------------------------------------------------------

    ''' <summary>VBA's Format on a date: the VBA format letters turned into .NET's.</summary>
    Friend Function FormatDate(d As DateTime, fmt As String) As String
        Dim f As String = fmt.ToLowerInvariant()
        Dim ampm As Boolean = f.Contains("am/pm")
        Dim sb As New StringBuilder()
        Dim i As Integer = 0
        While i < f.Length
            Dim c As Char = f(i)
            Dim n As Integer = 1
            While i + n < f.Length AndAlso f(i + n) = c
                n += 1
            End While
            Select Case c
                Case "d"c : sb.Append(New String("d"c, Math.Min(n, 4)))
                Case "y"c : sb.Append(If(n >= 3, "yyyy", "yy"))
                Case "h"c : sb.Append(New String(If(ampm, "h"c, "H"c), Math.Min(n, 2)))
                Case "n"c : sb.Append(New String("m"c, Math.Min(n, 2)))
                Case "s"c : sb.Append(New String("s"c, Math.Min(n, 2)))
                Case "m"c
                    ' m and mm are minutes right after an hour or right before seconds, else months
                    Dim before As String = New String(f.Substring(0, i).Where(AddressOf Char.IsLetter).ToArray())
                    Dim after As String = New String(f.Substring(i + n).Where(AddressOf Char.IsLetter).ToArray())
                    If n <= 2 AndAlso (before.EndsWith("h") OrElse after.StartsWith("s")) Then
                        sb.Append(New String("m"c, n))
                    Else
                        sb.Append(New String("M"c, Math.Min(n, 4)))
                    End If
                Case "/"c, ":"c : sb.Append(New String(c, n))
                Case Else
                    If c = "a"c AndAlso f.Substring(i).StartsWith("am/pm") Then
                        sb.Append("tt")
                        n = 5
                    Else
                        For k As Integer = i To i + n - 1
                            sb.Append("\"c).Append(fmt(k))
                        Next
                    End If
            End Select
            i += n
        End While
        Return d.ToString(sb.ToString(), CultureInfo.CurrentCulture)
    End Function

    Private Function Interval(s As String) As DateInterval
        Select Case CStr(s).ToLowerInvariant()
            Case "yyyy" : Return DateInterval.Year
            Case "q" : Return DateInterval.Quarter
            Case "m" : Return DateInterval.Month
            Case "y" : Return DateInterval.DayOfYear
            Case "d" : Return DateInterval.Day
            Case "w" : Return DateInterval.Weekday
            Case "ww" : Return DateInterval.WeekOfYear
            Case "h" : Return DateInterval.Hour
            Case "n" : Return DateInterval.Minute
            Case "s" : Return DateInterval.Second
        End Select
        Throw New ArgumentException("Invalid procedure call: interval '" & s & "'.")
    End Function

    ' ---- the jet_* functions ----------------------------------------------------------------------

    ''' <summary>Format(value, 'fmt'): dates by VBA's date letters, numbers by Format.</summary>
    <SqliteFunction(Name:="jet_format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Private Class JetFormatFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim fmt As String = If(TypeOf args(1) Is DBNull, "", CStr(args(1)))
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim d As DateTime
            If fmt.IndexOfAny("dmyhnsDMYHNS".ToCharArray()) >= 0 AndAlso AsDate(args(0), d) Then Return FormatDate(d, fmt)
            Return Strings.Format(args(0), fmt)
        End Function
    End Class

    <SqliteFunction(Name:="jet_datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Private Class JetDateDiffFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim a, b As DateTime
            If Not AsDate(args(1), a) OrElse Not AsDate(args(2), b) Then Return DBNull.Value
            Return DateAndTime.DateDiff(Interval(CStr(args(0))), a, b)
        End Function
    End Class

    <SqliteFunction(Name:="jet_dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Private Class JetDateAddFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d As DateTime
            If TypeOf args(1) Is DBNull OrElse Not AsDate(args(2), d) Then Return DBNull.Value
            Return DateAndTime.DateAdd(Interval(CStr(args(0))), Convert.ToDouble(args(1)), d).ToOADate()
        End Function
    End Class

    <SqliteFunction(Name:="jet_now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Private Class JetNowFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return DateTime.Now.ToOADate()
        End Function
    End Class

    <SqliteFunction(Name:="jet_date", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Private Class JetDateFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return DateTime.Today.ToOADate()
        End Function
    End Class

    ''' <summary>Int(x): the whole number at or below x.</summary>
    <SqliteFunction(Name:="jet_int", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Private Class JetIntFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Math.Floor(Convert.ToDouble(args(0), CultureInfo.InvariantCulture))
        End Function
    End Class

    <SqliteFunction(Name:="jet_isnull", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Private Class JetIsNullFn
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return If(args(0) Is Nothing OrElse TypeOf args(0) Is DBNull, -1, 0)
        End Function
    End Class
End Module
