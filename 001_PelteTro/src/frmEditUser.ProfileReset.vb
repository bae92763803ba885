' Resets a user's blocked-program list to the defaults for an age profile, and clears suspended
' program access and Windows policy settings for a named profile. ResetProgramSettingsByProfile
' replaces the user's rows in UsrProgramBlocked with rows copied from MstDefaultProgramBlock. It
' then saves suspended access for whatever name Common.gUserName holds. DefaultReset points
' strKeyName and Common.gUserName at the profile through ChangeKeyName, runs both resets, and
' clears the names again afterwards.
Imports System
Imports Microsoft.VisualBasic
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports System.DirectoryServices

Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

#Region " Declare Variable "
    '============ Win32 API Declaration 
    Private Structure TOKEN_PRIVILEGES
        ''' <summary>
        ''' Holds the Win32 token privileges layout, with room for one LUID_AND_ATTRIBUTES entry.
        ''' </summary>
        Public PrivilegeCount As UInteger
        Public Privileges As LUID_AND_ATTRIBUTES
        Public Function Size() As Integer
            ' Returns the marshalled byte size of the structure, for Win32 calls that need a
            ' buffer length.
            Return Marshal.SizeOf(Me)
        End Function
    End Structure

    Public Delegate Sub DelegateSetProgramListProgressBar(ByVal percent As Integer)
    Public Delegate Sub DelegateLoadTreeViewDir()

    Private Enum ItemType As Integer
        Directory = 1
        File = 2
    End Enum

    ''' <summary>
    ''' A locally unique identifier stored as an unsigned low 32 bits and a signed high 32 bits.
    ''' </summary>
    Private Structure LUID
        Private lowPart As UInteger
        Private highPart As Integer
    End Structure

    Private Structure LUID_AND_ATTRIBUTES
        Public luid As LUID
        Public attributes As UInteger
    End Structure

#End Region

    Public Sub ResetProgramSettingsByProfile(ByRef username As String, ByRef ProfileIDs As Integer)
        Dim qBlockProgramForThis As String
        Dim dsoResetProgramSettings As DataSet
        Dim intResetProgramSettings As Integer
        Dim strResetProgramSettings As String
        Try
            ' Existing blocks are removed first, so the defaults replace the old rows rather than
            ' add to them. Single quotes are doubled to keep the name inside the SQL literal, so
            ' O'Neil becomes O''Neil.
            strResetProgramSettings = "Delete from UsrProgramBlocked where UsrAccountID_FK='" & Replace(username, "'", "''") & "'"
            common.ExecuteDML(strResetProgramSettings)
            ' Profile IDs 1 to 4 choose the Child, Young, Adolescent or Teen flag column. Any
            ' other ID leaves the query Nothing, which VB compares equal to an empty string, so
            ' only the delete runs.
            If Val(ProfileIDs) = 1 Then
                qBlockProgramForThis = "SELECT Program FROM MstDefaultProgramBlock where ForChild='Y'"
            ElseIf Val(ProfileIDs) = 2 Then
                qBlockProgramForThis = "SELECT Program FROM MstDefaultProgramBlock where ForYoung='Y'"
            ElseIf Val(ProfileIDs) = 3 Then
                qBlockProgramForThis = "SELECT Program FROM MstDefaultProgramBlock where ForAdolescent='Y'"
            ElseIf Val(ProfileIDs) = 4 Then
                qBlockProgramForThis = "SELECT Program FROM MstDefaultProgramBlock where ForTeen='Y'"
            End If
            dsoResetProgramSettings = New DataSet
            If Not qBlockProgramForThis = "" Then
                dsoResetProgramSettings = common.CreateDataSet(qBlockProgramForThis)
                For intResetProgramSettings = 0 To dsoResetProgramSettings.Tables(0).Rows.Count - 1
                    ' Each default program becomes one insert row for the trimmed user name.
                    strResetProgramSettings = "Insert Into UsrProgramBlocked(UsrAccountID_FK,ProgramName) values('" & Replace(username.Trim, "'", "''") & "','" & Replace(Convert.ToString(dsoResetProgramSettings.Tables(0).Rows(intResetProgramSettings).Item("Program")), "'", "''") & "')"
                    common.ExecuteDML(strResetProgramSettings)
                Next
            End If
            ' Saves suspended access under Common.gUserName, which DefaultReset sets through
            ' ChangeKeyName.
            Me.SaveSuspendedProgramAccess(Common.gUserName, False)
            dsoResetProgramSettings.Clear()
            dsoResetProgramSettings.Dispose()
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "ResetProgramSettingsByProfile", ex.Message)
            common.MessageShow_Error(ex.ToString())

        Finally
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Sets both the form's key name and the shared user name; called with no argument, it resets
    ''' both to an empty string.
    ''' </summary>
    Private Sub ChangeKeyName(Optional ByRef KeyName As String = "")
        strKeyName = KeyName
        Common.gUserName = KeyName
    End Sub
    Public Sub DefaultReset(ByRef ProfName As String)
        Try
            ChangeKeyName(ProfName)
            Me.SaveSuspendedProgramAccess(ProfName, False)
            Me.SetSuspendWindowsPolicyForRespectiveUsers(ProfName, False)
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "DefaultReset", ex.Message)
        Finally
            ' Runs in Finally, so the shared name is cleared even when a reset throws.
            Me.ChangeKeyName()
            GC.Collect()
        End Try
    End Sub
End Class
