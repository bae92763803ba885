' Stand-in for the COM interop assembly IWshRuntimeLibrary (Windows Script Host Object Model): WshShellClass /
' WshShell.CreateShortcut and IWshShortcut.TargetPath / IconLocation, read from a real Windows shell link
' (.lnk) file: its LinkInfo local base path (plus common path suffix) and its icon location string.
Imports System.IO
Imports System.Text

Namespace IWshRuntimeLibrary
    Public Interface IWshShortcut
        ReadOnly Property FullName As String
        Property TargetPath As String
        Property IconLocation As String
    End Interface

    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Class WshShellClass
        Implements WshShell
        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements WshShell.CreateShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Friend Class WshShortcut
        Implements IWshShortcut
        Private ReadOnly mFullName As String
        Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
        Public Property IconLocation As String = ",0" Implements IWshShortcut.IconLocation

        Public ReadOnly Property FullName As String Implements IWshShortcut.FullName
            Get
                Return mFullName
            End Get
        End Property

        Public Sub New(ByVal path As String)
            mFullName = path
            If File.Exists(path) Then Read(File.ReadAllBytes(path))
        End Sub

        ''' <summary>Shell link layout: 76-byte header, optional ID list, optional LinkInfo, then the counted strings.</summary>
        Private Sub Read(ByVal b() As Byte)
            If b.Length < 76 OrElse BitConverter.ToInt32(b, 0) <> 76 Then Return
            Dim flags As Integer = BitConverter.ToInt32(b, 20)
            Dim iconIndex As Integer = BitConverter.ToInt32(b, 56)
            Dim pos As Integer = 76
            If (flags And &H1) <> 0 Then pos += 2 + BitConverter.ToUInt16(b, pos)
            If (flags And &H2) <> 0 Then
                Dim infoSize As Integer = BitConverter.ToInt32(b, pos)
                Dim baseOffset As Integer = BitConverter.ToInt32(b, pos + 16)
                Dim suffixOffset As Integer = BitConverter.ToInt32(b, pos + 24)
                If (BitConverter.ToInt32(b, pos + 8) And 1) <> 0 Then TargetPath = AnsiZ(b, pos + baseOffset) & AnsiZ(b, pos + suffixOffset)
                pos += infoSize
            End If
            Dim unicode As Boolean = (flags And &H80) <> 0
            Dim iconPath As String = ""
            ' Name, relative path, working dir, arguments, icon location - each present when its flag is set.
            For Each flag As Integer In {&H4, &H8, &H10, &H20, &H40}
                If (flags And flag) = 0 Then Continue For
                Dim count As Integer = BitConverter.ToUInt16(b, pos)
                Dim byteLen As Integer = If(unicode, count * 2, count)
                Dim s As String = If(unicode, Encoding.Unicode.GetString(b, pos + 2, byteLen), Encoding.Default.GetString(b, pos + 2, byteLen))
                If flag = &H8 AndAlso TargetPath = "" Then TargetPath = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(mFullName), s.Replace("\", "/")))
                If flag = &H40 Then iconPath = s
                pos += 2 + byteLen
            Next
            IconLocation = iconPath & "," & iconIndex
        End Sub

        Private Shared Function AnsiZ(ByVal b() As Byte, ByVal start As Integer) As String
            Dim e As Integer = Array.IndexOf(b, CByte(0), start)
            Return Encoding.Default.GetString(b, start, If(e < 0, b.Length, e) - start)
        End Function
    End Class
End Namespace
