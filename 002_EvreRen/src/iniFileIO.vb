''' <summary>
''' Writes values into an .ini file of "[Section]" and "Key=Value" lines: the key's line is replaced
''' where it stands, or added at the end of its section, or the section is added at the end.
''' </summary>
Public Class iniFileIO

    Public Sub WriteValue(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FilePath As String)
        Dim Lines As New List(Of String)
        If IO.File.Exists(FilePath) Then Lines.AddRange(IO.File.ReadAllLines(FilePath))
        Dim At As Integer = Lines.FindIndex(Function(Line) Line.Trim().Equals("[" & Section & "]", StringComparison.OrdinalIgnoreCase))
        If At < 0 Then
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        Else
            Dim InsertAt As Integer = At + 1
            For i As Integer = At + 1 To Lines.Count - 1
                Dim Line As String = Lines(i).Trim()
                If Line.StartsWith("[") Then Exit For
                If Line.StartsWith(Key & "=", StringComparison.OrdinalIgnoreCase) Then
                    InsertAt = -1
                    Lines(i) = Key & "=" & Value
                    Exit For
                End If
                If Line <> "" Then InsertAt = i + 1
            Next
            If InsertAt >= 0 Then Lines.Insert(InsertAt, Key & "=" & Value)
        End If
        IO.File.WriteAllLines(FilePath, Lines)
    End Sub

End Class
