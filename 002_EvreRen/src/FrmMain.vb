' Runs a borderless form that is kept out of the taskbar and shows a tray icon with a context
' menu, for a parental control system that limits computer and internet time. Most menu items
' start hidden and disabled, so at startup only the About and Hide Tray entries show. The
' constructor builds the form's controls first, then opens the URL history wrapper and its
' enumerator. Shared datasets hold website, bypass and keyword filter tables for every instance to
' share. Small helpers turn weekday numbers, weekday names and hour columns into the text labels
' used for schedules.
Imports System
Imports System.Net.Sockets
Imports System.IO
Imports System.Diagnostics
Imports System.Text
Imports UrlHistoryLibrary
Imports Skinner
Imports System.DirectoryServices.ActiveDirectory
Imports System.Security
Imports System.Security.Permissions
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Diagnostics.Process
Imports System.Security.Cryptography
Imports System.Text.Encoding

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Declares the user32 ExitWindowsEx call, which passes both integers straight to Windows and
    ''' returns nonzero on success.
    ''' </summary>
    <DllImport("user32.dll")> _
    Public Shared Function ExitWindowsEx(ByVal uFlags As Integer, ByVal dwReason As Integer) As Integer
    End Function
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds the tray icon, tooltip, timers and context menu, so disposing it in Dispose releases
    ''' all of them together.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents niPCS As System.Windows.Forms.NotifyIcon
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Enabled from the start with a 1000 ms interval, so it ticks once a second while the form
    ''' exists.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CurrentRestrictionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiExtendProgTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtendComputerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtendInternetTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BypassAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LockUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Its text is a row of dashes, so it serves as a disabled divider line rather than a command.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutVelraLiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HideTrayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Enabled with no interval set, so it ticks at the Windows Forms Timer default of 100 ms.
    ''' </summary>
    Friend WithEvents WarningTimer As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.niPCS = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CurrentRestrictionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiExtendProgTime = New System.Windows.Forms.ToolStripMenuItem
        Me.ExtendComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExtendInternetTimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BypassAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LockUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutVelraLiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HideTrayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.WarningTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'niPCS
        '
        Me.niPCS.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.niPCS.BalloonTipText = "Parental Control System"
        Me.niPCS.BalloonTipTitle = "PCS"
        Me.niPCS.ContextMenuStrip = Me.ContextMenuStrip1
        Me.niPCS.Icon = CType(resources.GetObject("niPCS.Icon"), System.Drawing.Icon)
        Me.niPCS.Text = "Parental Control System"
        Me.niPCS.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentRestrictionsToolStripMenuItem, Me.tsmiExtendProgTime, Me.ExtendComputerToolStripMenuItem, Me.ExtendInternetTimeToolStripMenuItem, Me.BypassAllToolStripMenuItem, Me.LockUserToolStripMenuItem, Me.ToolStripMenuItem2, Me.AboutVelraLiaToolStripMenuItem, Me.HideTrayToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(210, 202)
        '
        'CurrentRestrictionsToolStripMenuItem
        '
        Me.CurrentRestrictionsToolStripMenuItem.Enabled = False
        Me.CurrentRestrictionsToolStripMenuItem.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CurrentRestrictionsToolStripMenuItem.Name = "CurrentRestrictionsToolStripMenuItem"
        Me.CurrentRestrictionsToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.CurrentRestrictionsToolStripMenuItem.Text = "Current Restrictions"
        Me.CurrentRestrictionsToolStripMenuItem.Visible = False
        '
        'tsmiExtendProgTime
        '
        Me.tsmiExtendProgTime.Enabled = False
        Me.tsmiExtendProgTime.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsmiExtendProgTime.Name = "tsmiExtendProgTime"
        Me.tsmiExtendProgTime.Size = New System.Drawing.Size(209, 22)
        Me.tsmiExtendProgTime.Text = "Extend Program Time"
        Me.tsmiExtendProgTime.Visible = False
        '
        'ExtendComputerToolStripMenuItem
        '
        Me.ExtendComputerToolStripMenuItem.Enabled = False
        Me.ExtendComputerToolStripMenuItem.Name = "ExtendComputerToolStripMenuItem"
        Me.ExtendComputerToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ExtendComputerToolStripMenuItem.Text = "Extend Computer Time"
        Me.ExtendComputerToolStripMenuItem.Visible = False
        '
        'ExtendInternetTimeToolStripMenuItem
        '
        Me.ExtendInternetTimeToolStripMenuItem.Enabled = False
        Me.ExtendInternetTimeToolStripMenuItem.Name = "ExtendInternetTimeToolStripMenuItem"
        Me.ExtendInternetTimeToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ExtendInternetTimeToolStripMenuItem.Text = "Extend Internet Time"
        Me.ExtendInternetTimeToolStripMenuItem.Visible = False
        '
        'BypassAllToolStripMenuItem
        '
        Me.BypassAllToolStripMenuItem.Enabled = False
        Me.BypassAllToolStripMenuItem.Name = "BypassAllToolStripMenuItem"
        Me.BypassAllToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.BypassAllToolStripMenuItem.Text = "Bypass All"
        Me.BypassAllToolStripMenuItem.Visible = False
        '
        'LockUserToolStripMenuItem
        '
        Me.LockUserToolStripMenuItem.Enabled = False
        Me.LockUserToolStripMenuItem.Name = "LockUserToolStripMenuItem"
        Me.LockUserToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LockUserToolStripMenuItem.Text = "Lock User"
        Me.LockUserToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Enabled = False
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem2.Text = "------------------------------"
        Me.ToolStripMenuItem2.Visible = False
        '
        'AboutVelraLiaToolStripMenuItem
        '
        Me.AboutVelraLiaToolStripMenuItem.Name = "AboutVelraLiaToolStripMenuItem"
        Me.AboutVelraLiaToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.AboutVelraLiaToolStripMenuItem.Text = "About Brightnest Guard"
        '
        'HideTrayToolStripMenuItem
        '
        Me.HideTrayToolStripMenuItem.Name = "HideTrayToolStripMenuItem"
        Me.HideTrayToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.HideTrayToolStripMenuItem.Text = "Hide Tray"
        '
        'ToolTip
        '
        Me.ToolTip.IsBalloon = True
        Me.ToolTip.ShowAlways = True
        Me.ToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip.ToolTipTitle = "Help"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'WarningTimer
        '
        Me.WarningTimer.Enabled = True
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(518, 334)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmMain"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

    ''' <summary>
    ''' Holds the Windows message number sent when the user's session is about to end.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = 17

    Public Sub fnc_ShowMsgBx()
        ' Shows a modal box, so the calling code waits until the user presses OK.
        MessageBox.Show("Your Internet Usage Time/Duration has expired. So your browser(s) will be closed now.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Sub

    Private enumerator As UrlHistoryWrapperClass.STATURLEnumerator
    Private urlHistory As UrlHistoryWrapperClass

    Private list As System.Collections.ArrayList

    Private common As New Common
    Private username As String

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        urlHistory = New UrlHistoryWrapperClass()
        ' Must come after urlHistory is created, because the enumerator is taken from that
        ' wrapper.
        enumerator = urlHistory.GetEnumerator()
        list = New System.Collections.ArrayList()

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are freed only on an explicit dispose, not when called from a
        ' finalizer.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)

    End Sub

    ''' <summary>
    ''' Shared, so every FrmMain instance reads and replaces the same dataset.
    ''' </summary>
    Public Shared dsRestWebsite As DataSet
    Public Shared dtRestWebsite As DataTable

    Public Shared dsBypass As DataSet
    Public Shared dsKeywordfilter As DataSet
    Dim init As Long = 0

    Private MaxUsrTransID As Integer
    Private MaxUsrInternetTransID As Integer = 0

    Dim timeUsrLogoutUpdate As Integer = 0
    Dim timeUsrProgramUsage As Integer = 0

    Dim sw As StreamWriter

    Dim dsInternetAllowance As New DataSet

    Dim InternetStartTime As String()
    Dim InternetEndTime As String()

    Public Shared dsTrustWebsite As DataSet
    Public Shared dtTrustWebsite As DataTable
    Public Shared dsWebfilter As DataSet
    Dim timewebfilter As Integer = 0
    Dim timeusrlogoff As Integer = 0
    Dim FromTime As String
    Dim ToTime As String
    Dim CurrentTime As String
    Dim dtURLList As New DataTable

    Dim OSname As String
    Dim arrFromTime As String()
    Dim arrToTime As String()

    Dim dsWeek As DataSet
    'internetuse
    Dim durInternetused As Integer

    'Variables to start client socket
    Private clientSocket As System.Net.Sockets.Socket
    ''' <summary>
    ''' A VB array bound is an upper index, so New Byte(1024) holds 1025 bytes.
    ''' </summary>
    Dim read() As [Byte] = New [Byte](1024) {}
    Private Buffer As [Byte]() = Nothing
    Private ASCII As Encoding = System.Text.Encoding.ASCII
    Private HTTP_VERSION As String = "HTTP/1.1"
    ''' <summary>
    ''' The two-character carriage return and line feed pair that ends each HTTP header line.
    ''' </summary>
    Private CRLF As String = vbCr & vbLf
    ''' <summary>
    ''' Upper bound 4096 gives 4097 bytes for received data.
    ''' </summary>
    Private RecvBytes() As [Byte] = New [Byte](4096) {}
    Public Return_path As String
    Public msg_url As String

    'internet internetusage
    Public nextday_internetfrom As String = ""
    Public nextday_internetto As String = ""

    Public nextday_computerfrom As String = ""
    Public nextday_computerto As String = ""

    Dim dsSuspend As DataSet
    Dim AlreadySuspendSettingSet As Boolean = False
    Dim AlreadyLogOffStarted As Boolean = False
    Dim lngRemComputerHours As Long
    Dim lngRemInternetHours As Long
    Private strKeywords_Bypass As String = ""
    Dim bInternetEnabled As Boolean = True
    Dim strUserChromeDormeliaPath As String = ""
    Dim StartWeekdayDate As String

    ''' <summary>
    ''' Copies the password one character at a time into a new SecureString. The string is not made
    ''' read-only, so the caller can still append to it. Pass is declared ByRef but is never changed
    ''' here.
    ''' </summary>
    Private Function MakeSecureString(ByRef Pass As String) As SecureString
        Dim secure As New SecureString()
        Dim ch As Char
        For Each ch In Pass
            secure.AppendChar(ch)
        Next
        Return secure
    End Function

    ''' <summary>
    ''' Maps an English day name to a short code. Two letters tell apart days that share an initial,
    ''' for example Thursday gives "Th" while Tuesday gives "T". Any other text gives an empty
    ''' string.
    ''' </summary>
    Private Function GetDayPrefix(ByVal strDayName As String) As Object
        Dim strPrefix As Object = ""
        Select Case strDayName
            Case "Monday"
                strPrefix = "M"
            Case "Tuesday"
                strPrefix = "T"
            Case "Wednesday"
                strPrefix = "W"
            Case "Thursday"
                strPrefix = "Th"
            Case "Friday"
                strPrefix = "F"
            Case "Saturday"
                strPrefix = "SA"
            Case "Sunday"
                strPrefix = "SU"
        End Select
        Return strPrefix
    End Function

    ''' <summary>
    ''' Turns an hour column from 0 to 24 into a 12-hour label. For example, 13 takes the first
    ''' branch and gives 13 - 12 = 1, so the result is "1PM". The value 12 gives "12PM" and 5 gives
    ''' "5AM". Both 24 and 0 give "12AM"; 0 matches no branch and keeps the default, as does any
    ''' value outside 0 to 24.
    ''' </summary>
    Private Function ResetGetTime(ByVal intColumnNo As Integer) As String
        Dim intHour As Integer
        Dim strTime As String = "12AM"
        intHour = intColumnNo
        If intHour >= 12 And intHour < 24 Then
            strTime = IIf(intHour > 12, intHour - 12, intHour).ToString() & "PM"
        ElseIf intHour < 12 And intHour >= 1 Then
            strTime = intHour.ToString() & "AM"
        ElseIf intHour = 24 Then
            strTime = "12AM"
        ElseIf intHour = 1 Then
            strTime = "1AM"
        End If
        Return strTime
    End Function

    ''' <summary>
    ''' Numbers days from 1 for Monday to 7 for Sunday. This differs from DayOfWeek, where Sunday is
    ''' 0. Here 0 or any other number gives an empty string.
    ''' </summary>
    Private Function GetWeekdayName(ByVal intDayNumber As Integer) As Object
        Dim strDayName As String = ""
        Select Case intDayNumber
            Case 1
                strDayName = "Monday"
            Case 2
                strDayName = "Tuesday"
            Case 3
                strDayName = "Wednesday"
            Case 4
                strDayName = "Thursday"
            Case 5
                strDayName = "Friday"
            Case 6
                strDayName = "Saturday"
            Case 7
                strDayName = "Sunday"
        End Select
        Return strDayName
    End Function

End Class
