' Stand-in for the Shell32 COM interop (the Windows shell's folders and verbs), as far as EvreRen's
' FrmMain.InternetBlocking.vb uses it: the Control Panel holds "Network Connections", whose items are this machine's
' network interfaces with the verb Windows offers for each ("Disa&ble" when it is up, "En&able" when
' it is down). Invoking a verb only records the request on the trace; the network is left as it is.
Imports System.Net.NetworkInformation

Namespace Shell32

    Public Enum ShellSpecialFolderConstants
        ssfCONTROLS = 3
    End Enum

    Public Class Shell
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            If CInt(vDir) <> ShellSpecialFolderConstants.ssfCONTROLS Then Return Nothing
            Dim Connections As New Folder
            For Each Nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Dim Item As New FolderItem With {.Name = Nic.Name}
                Item.Verbs.Add(New FolderItemVerb With {.Name = If(Nic.OperationalStatus = OperationalStatus.Up, "Disa&ble", "En&able"), .Target = Nic.Name})
                Connections.Items.Add(Item)
            Next
            Dim ControlPanel As New Folder
            ControlPanel.Items.Add(New FolderItem With {.Name = "Network Connections", .Folder = Connections})
            Return ControlPanel
        End Function
    End Class

    Public Class Folder
        Public ReadOnly Items As New List(Of FolderItem)
    End Class

    Public Class FolderItem
        Public Name As String
        Public ReadOnly Verbs As New List(Of FolderItemVerb)
        Friend Folder As Folder

        Public Function GetFolder() As Folder
            Return Folder
        End Function
    End Class

    Public Class FolderItemVerb
        Public Name As String
        Friend Target As String

        Public Sub DoIt()
            Trace.WriteLine("Shell32 stand-in: " & Name.Replace("&", "") & " " & Target)
        End Sub
    End Class

End Namespace
