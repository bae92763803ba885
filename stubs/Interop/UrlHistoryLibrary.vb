' Stand-in for UrlHistoryLibrary, the .NET wrapper around the browser's URL history store. The history
' is a plain per-user file, one visit a line: "yyyy-MM-dd HH:mm:ss<Tab>URL<Tab>Title" (the title may be
' left out). A browser, a run or a test appends lines to UrlHistoryWrapperClass.HistoryFile.
Imports System.Collections
Imports System.Globalization
Imports System.IO

Namespace UrlHistoryLibrary

    Public Structure STATURL
        Public URL As String
        Public Title As String
        Public LastVisited As DateTime
    End Structure

    Public Class UrlHistoryWrapperClass

        ''' <summary>The current user's history file (under the local application data folder).</summary>
        Public Shared ReadOnly Property HistoryFile As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Microsoft", "Windows", "History", "History.txt")
            End Get
        End Property

        Public Function GetEnumerator() As STATURLEnumerator
            Return New STATURLEnumerator(HistoryFile)
        End Function

        ''' <summary>Walks the history store it was opened on, from its start (after Reset) to its end.</summary>
        Public Class STATURLEnumerator
            Private ReadOnly StoreFile As String
            Private Position As Integer

            Friend Sub New(ByVal File As String)
                StoreFile = File
            End Sub

            Public Sub Reset()
                Position = 0
            End Sub

            ''' <summary>Adds every visit from the present position on to list, as STATURL.</summary>
            Public Sub GetUrlHistory(ByVal list As IList)
                If Not File.Exists(StoreFile) Then Return
                Dim Lines() As String = File.ReadAllLines(StoreFile)
                For i As Integer = Position To Lines.Length - 1
                    Dim Fields() As String = Lines(i).Split(ControlChars.Tab)
                    If Fields.Length >= 2 Then
                        list.Add(New STATURL With {.LastVisited = DateTime.ParseExact(Fields(0), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), _
                                                   .URL = Fields(1), .Title = If(Fields.Length > 2, Fields(2), "")})
                    End If
                Next
                Position = Lines.Length
            End Sub
        End Class

    End Class

End Namespace
