' Declares the controls, data tables and Win32 imports behind a Windows Forms dialog whose fields
' cover password boxes, two C1 FlexGrid classic grids, several DataGridViews and TreeViews, a
' timer, a background worker and a set of DataTables. The imported kernel32 and advapi32 functions
' together allow a process to enable privileges on its own token, load a registry hive file under
' HKEY_USERS and unload it again. The Windows registry requires those privileges to be enabled
' before RegLoadKey or RegUnLoadKey will succeed. The designer-generated Dispose override releases
' the component container before the base form disposes its controls.
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Management
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditUser
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses elsewhere in the partial class
    ''' bind to whatever instance the field holds, and assigning a new control to a field moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents EntryTheme1 As Skinner.EntryTheme
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents pbxCancel As System.Windows.Forms.PictureBox
    Friend WithEvents pbxOK As System.Windows.Forms.PictureBox
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtConfirmPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblConfirmPwd As System.Windows.Forms.Label
    Friend WithEvents btnSuspendRestrictions As System.Windows.Forms.Button
    Friend WithEvents btnLockoutUser As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents pbxComputerMidnight1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxComputerMidnight2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxComputerNoon As System.Windows.Forms.PictureBox
    Friend WithEvents cmbComputerHours As System.Windows.Forms.ComboBox
    Friend WithEvents rbtnComputerPerDay As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnComputerPerWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnInternetPerWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnInternetPerDay As System.Windows.Forms.RadioButton
    Friend WithEvents cmbInternetHours As System.Windows.Forms.ComboBox
    Friend WithEvents pbxInternetNoon As System.Windows.Forms.PictureBox
    Friend WithEvents pbxInternetMidnight2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbxInternetMidnight1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    ''' <summary>
    ''' ComponentOne classic FlexGrid; its events and cell layout are configured in the other part
    ''' of this partial class.
    ''' </summary>
    Friend WithEvents c1flexClassicRestrictionComputer As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents ChkDisableBrowsing As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPreventReplacing As System.Windows.Forms.CheckBox
    Friend WithEvents dgvAdvanced As System.Windows.Forms.DataGridView
    Friend WithEvents Lblwindowstext As System.Windows.Forms.Label
    Friend WithEvents LblWindows As System.Windows.Forms.Label
    Friend WithEvents PolicyDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkBlockWebSearch As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableSafeSearch As System.Windows.Forms.CheckBox
    Friend WithEvents LblFilteringOptions As System.Windows.Forms.Label
    Friend WithEvents LblRestrictedWebContent As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents LblWersiteCategorie As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents LblWersiteCategorieDesc As System.Windows.Forms.Label
    Friend WithEvents BtnRestrictedSites As System.Windows.Forms.Button
    Friend WithEvents BtnTrustedSites As System.Windows.Forms.Button
    Friend WithEvents trvProgramList As System.Windows.Forms.TreeView
    Friend WithEvents lblPartiallyRestricted As System.Windows.Forms.Label
    Friend WithEvents pbxPartiallyRestricted As System.Windows.Forms.PictureBox
    Friend WithEvents lblTimeScheduleRestricted As System.Windows.Forms.Label
    Friend WithEvents pbxTimeScheduleRestricted As System.Windows.Forms.PictureBox
    Friend WithEvents lblFullyRestricted As System.Windows.Forms.Label
    Friend WithEvents pbxFullyRestricted As System.Windows.Forms.PictureBox
    Friend WithEvents lblFullyAllowed As System.Windows.Forms.Label
    Friend WithEvents pbxFullyAllowed As System.Windows.Forms.PictureBox
    Friend WithEvents lblLegend As System.Windows.Forms.Label
    Friend WithEvents pbProgramList As System.Windows.Forms.ProgressBar
    Friend WithEvents rbtnLockDownComputer As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnAllowProgramAccess As System.Windows.Forms.RadioButton
    Friend WithEvents lblProgInstallationDetails As System.Windows.Forms.Label
    Friend WithEvents lblProgramInstallation As System.Windows.Forms.Label
    Friend WithEvents lblProgramUsageDetails As System.Windows.Forms.Label
    Friend WithEvents lblProgramUsage As System.Windows.Forms.Label
    Friend WithEvents btnAddProgram As System.Windows.Forms.Button
    Friend WithEvents btnRestrictAll As System.Windows.Forms.Button
    Friend WithEvents btnAllowAll As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents pbxComputerReset As System.Windows.Forms.PictureBox
    Friend WithEvents pbxComputerRestrict As System.Windows.Forms.PictureBox
    Friend WithEvents pbxComputerAllowAll As System.Windows.Forms.PictureBox
    Friend WithEvents pbxInternetReset As System.Windows.Forms.PictureBox
    Friend WithEvents pbxInternetRestrict As System.Windows.Forms.PictureBox
    Friend WithEvents pbxInternetAllowAll As System.Windows.Forms.PictureBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' A single ToolTip component can supply tips for any number of controls on the form through
    ''' SetToolTip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    ''' <summary>
    ''' Second classic FlexGrid, of the same type as c1flexClassicRestrictionComputer, so code
    ''' written against one grid's API applies to this one too.
    ''' </summary>
    Friend WithEvents c1flexClassicRestrictionInternetUsage As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents tcRestrictionInternet As TabControlEx
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents chklstWindowsPolicy As System.Windows.Forms.CheckedListBox
    ''' <summary>
    ''' ImageList images are addressed by index or key, so reordering them changes which picture a
    ''' tree node with a given ImageIndex shows.
    ''' </summary>
    Friend WithEvents imglstProgramAccess As System.Windows.Forms.ImageList
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch controls
    ''' directly but blocks the form while it runs.
    ''' </summary>
    Friend WithEvents tmrProgramAccess As System.Windows.Forms.Timer
    Friend WithEvents dgvRestrictionLevel As System.Windows.Forms.DataGridView
    Friend WithEvents rbtnRestrictionLevel As System.Windows.Forms.RadioButton
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls; ProgressChanged and
    ''' RunWorkerCompleted are raised on the UI thread when the worker is started from it.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents GrbWindowsPassword As System.Windows.Forms.GroupBox
    Friend WithEvents ChkRestricted As System.Windows.Forms.CheckBox

    Private Const Dummy As String = "Dummy"

    ''' <summary>
    ''' A fresh Common instance is created with each form instance, so any state it keeps is not
    ''' shared between two open copies of this form.
    ''' </summary>
    Dim common As New Common
    ''' <summary>
    ''' Nothing until assigned; code using it must check for Nothing first.
    ''' </summary>
    Dim frm As frmUserCreate

    ''' <summary>
    ''' The day fields start at zero because Integer fields default to 0 until code assigns them.
    ''' </summary>
    Dim cnstSunday As Integer
    Dim cnstMonday As Integer
    Dim cnstTuesday As Integer
    Dim cnstWednesday As Integer
    Dim cnstThursday As Integer
    Dim cnstFriday As Integer
    Dim cnstSaturday As Integer
    Dim intStartCol As Integer
    Dim autoID As Integer
    Dim strUsrExtensionID As String
    ''' <summary>
    ''' Nothing until assigned; unlike the DataTables below, no instance is created at construction.
    ''' </summary>
    Private ds As DataSet
    Private dtTempPWD As DataTable
    ''' <summary>
    ''' The name passed to the constructor becomes TableName, which identifies the table once it is
    ''' added to a DataSet and names its elements in WriteXml output.
    ''' </summary>
    Private dtRestrictionLevel As New DataTable("MstPredefinedProfile")

    ''' <summary>
    ''' Boolean fields start as False, so each flag reads as unset until code assigns it.
    ''' </summary>
    Dim bProgramPopulation As Boolean
    Private bRegistryHive As Boolean

    Private ProfileID As String

    Private bProgramGetAccess As Boolean
    ''' <summary>
    ''' Both program-access tables are created empty with fixed TableNames; two tables in one
    ''' DataSet cannot share a TableName, and these two do not.
    ''' </summary>
    Private dtUsrProgramAccessMaster As New DataTable("UsrProgramAccessMaster")
    Private dtUsrProgramAccessMasterByBlocked As New DataTable("UsrProgramBlocked")

    Private userDefaultApplied As Boolean
    Private old_ProfileID As String

    ''' <summary>
    ''' Nothing until assigned, separate from the ds field above.
    ''' </summary>
    Private dsBypass As DataSet


    Private intProgramPercent As Integer
    Private bCancelClick As Boolean



    Dim bPaint As Boolean

#Region "Registry Variables"

    ''' <summary>
    ''' GetCurrentProcess returns a pseudo-handle for the calling process that need not be passed to
    ''' CloseHandle.
    ''' </summary>
    <DllImport("kernel32")> _
    Private Shared Function GetCurrentProcess() As IntPtr
    End Function

    ''' <summary>
    ''' CloseHandle returns nonzero on success and zero on failure; the token handle from
    ''' OpenProcessToken must be released with it.
    ''' </summary>
    <DllImport("kernel32")> _
    Private Shared Function CloseHandle(ByVal hObject As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error report why the call failed; a zero return means
    ''' failure.
    ''' </summary>
    <DllImport("advapi32", SetLastError:=True)> _
    Private Shared Function OpenProcessToken(ByVal ProcessHandle As IntPtr, _
    ByVal DesiredAccess As UInt32, ByRef TokenHandle As IntPtr) As Int32
    End Function

    ''' <summary>
    ''' Passing Nothing for lpSystemName looks the privilege name up on the local system; the
    ''' resulting LUID is what AdjustTokenPrivileges expects.
    ''' </summary>
    <DllImport("advapi32", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function LookupPrivilegeValue(ByVal lpSystemName As String, _
    ByVal lpName As String, ByRef lpLuid As LUID) As Int32
    End Function

    ''' <summary>
    ''' A nonzero return does not prove every privilege was enabled; Windows reports
    ''' ERROR_NOT_ALL_ASSIGNED through the last error when the token lacks one, so
    ''' Marshal.GetLastWin32Error must be checked as well.
    ''' </summary>
    <DllImport("advapi32", CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function AdjustTokenPrivileges(ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Int32, _
    ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Int32, _
    ByRef PreviousState As TOKEN_PRIVILEGES, ByRef ReturnLength As Int32) As Int32

    End Function

    ''' <summary>
    ''' OpenProcessToken needs adjust rights to change privileges and query rights to read previous
    ''' state; combined with Or the two give &amp;H28.
    ''' </summary>
    Private Const TOKEN_ADJUST_PRIVLEGES As UInt32 = &H20
    Private Const TOKEN_QUERY As UInt32 = &H8

    ''' <summary>
    ''' Set in the Attributes of a privilege entry to turn that privilege on; an attribute of zero
    ''' leaves it disabled.
    ''' </summary>
    Private Const SE_PRIVILEGE_ENABLED As UInt32 = &H2
    ''' <summary>
    ''' The UI suffix keeps the literal unsigned: &amp;H80000003 is 2147483651, above Int32.MaxValue
    ''' of 2147483647, so it would not fit an Int32 without wrapping negative.
    ''' </summary>
    Private Const HKEY_USERS As UInt32 = &H80000003UI
    ''' <summary>
    ''' Windows requires both the restore and the backup privilege to be enabled in the caller's
    ''' token before RegLoadKey or RegUnLoadKey succeed.
    ''' </summary>
    Private Const SE_RESTORE_NAME As String = "SeRestorePrivilege"
    Private Const SE_BACKUP_NAME As String = "SeBackupPrivilege"

    Private strKeyName As String

    ''' <summary>
    ''' Token handle filled by OpenProcessToken; it stays valid until closed with CloseHandle.
    ''' </summary>
    Private MyToken As IntPtr
    ''' <summary>
    ''' AdjustTokenPrivileges takes both a NewState and a PreviousState TOKEN_PRIVILEGES, which
    ''' these two fields match in type.
    ''' </summary>
    Private TP1 As TOKEN_PRIVILEGES
    Private TP2 As TOKEN_PRIVILEGES
    ''' <summary>
    ''' Returns zero on success and a Win32 error code otherwise, without setting the last error;
    ''' loading fails if the hive file is already open, such as when that user's hive is loaded.
    ''' </summary>
    Private Declare Ansi Function RegLoadKey Lib "advapi32" (ByVal hKey As UInt32, ByVal lpSubKey As String, ByVal lpFile As String) As Int32
    ''' <summary>
    ''' Must be given the same hKey and subkey name used with RegLoadKey, and fails while any handle
    ''' to a key inside the loaded hive, including an undisposed RegistryKey, is still open.
    ''' </summary>
    Private Declare Ansi Function RegUnLoadKey Lib "advapi32" (ByVal hKey As UInt32, ByVal lpSubKey As String) As Int32

#End Region


#Region "Profile Variables"
    ''' <summary>
    ''' IntPtr.Zero until assigned.
    ''' </summary>
    Private hBlob As IntPtr
#End Region

    ''' <summary>
    ''' Public, so other forms can read or replace this table; it is Nothing until assigned.
    ''' </summary>
    Public gDTRestrictedProgramList As DataTable

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called explicitly, not from the finalizer, so the
        ' managed components container is released only in that case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Form disposal then releases the child controls in the Controls collection.
        MyBase.Dispose(disposing)
    End Sub
End Class
