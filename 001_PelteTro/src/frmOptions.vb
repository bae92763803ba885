''' <summary>
''' Options: the time warnings that EvreRen shows a user before the computer or internet time
''' runs out (UsrWarningSettingsMaster). The start of the program loads them into Common's
''' globals through the default instance; as a screen it shows and saves them.
''' </summary>
Public Class frmOptions

    Private objCommon As New Common

    Public Sub New()
        InitializeComponent()
        Common.MakeRoundedForm(Me)
        Common.MakeRoundedControls(Panel1, True)
    End Sub

    ''' <summary>
    ''' Loads the stored warning settings into Common.gInitialWarningTime, gWarningIntervalTime and
    ''' gWarningNotificationType. bGlobalsOnly is True at the start of the program; False also puts
    ''' them into this screen's fields.
    ''' </summary>
    Public Sub GetWarningSettings(ByVal bGlobalsOnly As Boolean)
        Try
            Dim dt As DataTable = objCommon.CreateDataTable("SELECT * FROM UsrWarningSettingsMaster", "UsrWarningSettingsMaster")
            If dt.Rows.Count > 0 Then
                Common.gInitialWarningTime = dt.Rows(0)("InitialWarningTime") & ""
                Common.gWarningIntervalTime = dt.Rows(0)("WarningIntervalTime") & ""
                Common.gWarningNotificationType = dt.Rows(0)("WarningNotificationType") & ""
            End If
            If Not bGlobalsOnly Then
                nudInitialWarningTime.Value = Math.Min(nudInitialWarningTime.Maximum, CDec(Val(Common.gInitialWarningTime)))
                nudWarningIntervalTime.Value = Math.Min(nudWarningIntervalTime.Maximum, CDec(Val(Common.gWarningIntervalTime)))
                chkWarningNotification.Checked = (Common.gWarningNotificationType.Trim = "Y")
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "GetWarningSettings", ex.Message)
        End Try
    End Sub

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objCommon.InitialiseUserControlForms(Theme1)
        GetWarningSettings(False)
    End Sub

    Private Sub pbxSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxSave.Click
        Dim dt As New DataTable("UsrWarningSettingsMaster")
        dt.Columns.Add("InitialWarningTime")
        dt.Columns.Add("WarningIntervalTime")
        dt.Columns.Add("WarningNotificationType")
        dt.Rows.Add(nudInitialWarningTime.Value.ToString(), nudWarningIntervalTime.Value.ToString(), IIf(chkWarningNotification.Checked, "Y", "N"))
        Try
            If objCommon.InsertUpdate(dt, "") Then
                GetWarningSettings(True)
                objCommon.MessageShow_Success("Warning settings saved successfully!")
            End If
        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub pbxSave_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxSave.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Save", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxSave_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxSave.MouseEnter
        pbxSave.Image = My.Resources.options_h
    End Sub

    Private Sub pbxSave_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxSave.MouseLeave
        pbxSave.Image = My.Resources.options
    End Sub

End Class
