' Stand-in for WMI (System.Management: SelectQuery, ManagementObjectSearcher, ManagementObject,
' ManagementObjectCollection, ManagementPath), as far as the code calls it: the Win32_UserAccount,
' Win32_Group and Win32_GroupUser classes of this machine, read from /etc/passwd and /etc/group.
' A Windows group is the Linux group of the same name, matched without regard to case as Windows
' does ("Administrators" is the group Administrators, "Users" is users). A group's members are
' the accounts listed in it and those having it as their primary group. Declared in the global
' namespace, so the names win over the files' Imports System.Management.
Imports System.Text.RegularExpressions

Public Class SelectQuery
    Public ReadOnly ClassName As String
    Public ReadOnly Condition As String

    Public Sub New(ByVal className As String, ByVal condition As String)
        Me.ClassName = className
        Me.Condition = condition
    End Sub

    ''' <summary>A WQL query "SELECT * FROM class [WHERE condition]", or a class name.</summary>
    Public Sub New(ByVal queryOrClassName As String)
        Dim m As Match = Regex.Match(queryOrClassName, "^\s*select\s+\*\s+from\s+(\w+)(?:\s+where\s+(.*))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        ClassName = If(m.Success, m.Groups(1).Value, queryOrClassName.Trim())
        Condition = m.Groups(2).Value
    End Sub
End Class

Public Class ManagementObject
    Private ReadOnly properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal ParamArray nameValues() As String)
        For i As Integer = 0 To nameValues.Length - 1 Step 2
            properties(nameValues(i)) = nameValues(i + 1)
        Next
    End Sub

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Return properties(propertyName)
        End Get
    End Property
End Class

Public Class ManagementObjectCollection
    Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of ManagementObject)

    Friend Sub New(ByVal items As IList(Of ManagementObject))
        MyBase.New(items)
    End Sub
End Class

''' <summary>An object path such as \\PC1\root\cimv2:Win32_UserAccount.Domain="PC1",Name="kid".</summary>
Public Class ManagementPath
    Public ReadOnly RelativePath As String
    Public ReadOnly ClassName As String

    Public Sub New(ByVal path As String)
        RelativePath = If(path.Contains(":"), path.Substring(path.IndexOf(":"c) + 1), path)
        ClassName = RelativePath.Split("."c, "="c)(0)
    End Sub

    Friend Shared Function Text(ByVal className As String, ByVal name As String) As String
        Dim host As String = Environment.MachineName
        Return "\\" & host & "\root\cimv2:" & className & ".Domain=""" & host & """,Name=""" & name & """"
    End Function

    ''' <summary>The Key='value' / Key="value" pairs of a WQL condition or an object path.</summary>
    Friend Shared Function Keys(ByVal text As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each m As Match In Regex.Matches(text, "(\w+)\s*=\s*(?:'((?:[^'\\]|\\.)*)'|""((?:[^""\\]|\\.)*)"")")
            result(m.Groups(1).Value) = Regex.Replace(m.Groups(2).Value & m.Groups(3).Value, "\\(.)", "$1")
        Next
        Return result
    End Function
End Class

Public Class ManagementObjectSearcher
    Implements IDisposable

    Private ReadOnly query As SelectQuery

    Public Sub New(ByVal query As SelectQuery)
        Me.query = query
    End Sub

    Public Function [Get]() As ManagementObjectCollection
        Dim where As Dictionary(Of String, String) = ManagementPath.Keys(query.Condition)
        Dim found As New List(Of ManagementObject)
        Select Case query.ClassName.ToLowerInvariant()
            Case "win32_useraccount"
                For Each u As String() In Entries("/etc/passwd")
                    found.Add(Account(u(0), "S-1-22-1-" & u(2)))
                Next
            Case "win32_group"
                For Each g As String() In Entries("/etc/group")
                    found.Add(Account(g(0), "S-1-22-2-" & g(2)))
                Next
            Case "win32_groupuser"
                Dim group As Dictionary(Of String, String) = ManagementPath.Keys(If(where.ContainsKey("GroupComponent"), where("GroupComponent"), ""))
                Dim onThisMachine As Boolean = Not group.ContainsKey("Domain") OrElse group("Domain").Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase)
                For Each g As String() In Entries("/etc/group")
                    If onThisMachine AndAlso group.ContainsKey("Name") AndAlso g(0).Equals(group("Name"), StringComparison.OrdinalIgnoreCase) Then
                        For Each member As String In Members(g)
                            found.Add(New ManagementObject("GroupComponent", ManagementPath.Text("Win32_Group", g(0)), _
                                                           "PartComponent", ManagementPath.Text("Win32_UserAccount", member)))
                        Next
                        Exit For
                    End If
                Next
                where.Clear()
            Case Else
                Throw New InvalidOperationException("Invalid class " & query.ClassName)
        End Select
        found.RemoveAll(Function(o) where.Any(Function(k) o(k.Key) Is Nothing OrElse _
                        Not o(k.Key).ToString().Equals(k.Value, StringComparison.OrdinalIgnoreCase)))
        Return New ManagementObjectCollection(found)
    End Function

    Private Shared Function Account(ByVal name As String, ByVal sid As String) As ManagementObject
        Return New ManagementObject("Name", name, "Domain", Environment.MachineName, "SID", sid)
    End Function

    ''' <summary>The lines of /etc/passwd or /etc/group, split at the colons.</summary>
    Private Shared Function Entries(ByVal file As String) As IEnumerable(Of String())
        Return From line In IO.File.ReadAllLines(file) Where line.Contains(":") Select line.Split(":"c)
    End Function

    Private Shared Function Members(ByVal group As String()) As IEnumerable(Of String)
        Dim listed = group(3).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim primary = From u In Entries("/etc/passwd") Where u(3) = group(2) Select u(0)
        Return listed.Concat(primary).Distinct()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
