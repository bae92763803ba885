Namespace OSInfo

    ''' <summary>
    ''' Names the running operating system the way the callers compare it ("Windows XP",
    ''' "Windows Longhorn", ...); any other system by its version string.
    ''' </summary>
    Public Class OSInfo
        Public Shared Function GetOSName() As String
            Dim os As OperatingSystem = Environment.OSVersion
            If os.Platform = PlatformID.Win32NT Then
                Select Case os.Version.Major & "." & os.Version.Minor
                    Case "5.0" : Return "Windows 2000"
                    Case "5.1" : Return "Windows XP"
                    Case "5.2" : Return "Windows Server 2003"
                    Case "6.0" : Return "Windows Longhorn"
                    Case "6.1" : Return "Windows 7"
                End Select
            End If
            Return os.VersionString
        End Function
    End Class
End Namespace
