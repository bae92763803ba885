Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

''' <summary>
''' Resolves a Windows Installer (advertised) shortcut to the file it starts (frmEditUser.FindExeOf). Such a
''' link keeps a Darwin descriptor "{product}feature>{component}" in its extra data block (signature
''' A0000006); the installed path of the component is the value named by the packed product code under the
''' packed component code in the Installer's UserData\&lt;SID&gt;\Components keys.
''' </summary>
Public Class MsiShortcutParser
    Private Const DarwinSignature As Integer = &HA0000006

    Public Shared Function ParseShortcut(ByVal file As String) As String
        Dim b() As Byte = IO.File.ReadAllBytes(file)
        Dim descriptor As String = ""
        For i As Integer = 76 To b.Length - 528
            If BitConverter.ToInt32(b, i) = &H314 AndAlso BitConverter.ToInt32(b, i + 4) = DarwinSignature Then
                descriptor = Encoding.Unicode.GetString(b, i + 268, 520).TrimEnd(ChrW(0))
                If descriptor = "" Then descriptor = Encoding.Default.GetString(b, i + 8, 260).TrimEnd(ChrW(0))
                Exit For
            End If
        Next
        Dim guids As MatchCollection = Regex.Matches(descriptor, "\{[0-9A-Fa-f-]{36}\}")
        If guids.Count < 2 Then Return ""
        Dim product As String = PackGuid(guids(0).Value), component As String = PackGuid(guids(guids.Count - 1).Value)
        Using userData As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Installer\UserData")
            If userData Is Nothing Then Return ""
            For Each sid As String In userData.GetSubKeyNames()
                Using comp As RegistryKey = userData.OpenSubKey(sid & "\Components\" & component)
                    If comp IsNot Nothing AndAlso comp.GetValue(product) IsNot Nothing Then Return comp.GetValue(product).ToString()
                End Using
            Next
        End Using
        Return ""
    End Function

    ''' <summary>The Installer's registry form of a GUID: each of the first three groups reversed, then each byte's digits swapped.</summary>
    Private Shared Function PackGuid(ByVal guid As String) As String
        Dim g() As String = guid.Trim("{"c, "}"c).ToUpper().Split("-"c)
        Dim sb As New StringBuilder(StrReverse(g(0)) & StrReverse(g(1)) & StrReverse(g(2)))
        For Each pair As Match In Regex.Matches(g(3) & g(4), "..")
            sb.Append(pair.Value(1)).Append(pair.Value(0))
        Next
        Return sb.ToString()
    End Function
End Class
