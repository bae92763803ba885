''' <summary>
''' A support form that checks the entered email, subject and message, then stores them as one
''' support-log row through the shared Common instance. The send-message click runs validation first
''' and saves only if it passes. PrepareDataTable copies the trimmed text boxes into a one-row
''' table, and Common.InsertUpdate receives that table. The link labels open their own text through
''' the shell, and the Paint handlers draw white captions over the picture boxes.
''' </summary>
Public Class frmSupport
    Dim objCommon As New Common()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Common.MakeRoundedForm(Me)
        ' Panel1 and the form only exist once InitializeComponent has run, so the rounding calls
        ' must come after it.
        Common.MakeRoundedControls(Me.Panel1, True)
    End Sub

    Private Sub PrepareHelpToolTip()
        Dim strTooltip As String = ""

        ' The three numbered lines are joined with line breaks, so the tooltip shows one
        ' instruction per line.
        strTooltip = "1. Right Click anywhere on the DORMELIA Screen to Activate pop-up menu to select different options."
        strTooltip += ControlChars.NewLine + "2. Support contact information given below."

        strTooltip += ControlChars.NewLine + "3. Click on the email Id to Send your feedback."

        Theme1.ToolTipText = strTooltip
        Theme1.ToolTipTitle = "Support Guide"
    End Sub
    ''' <summary>
    ''' Fields are checked in order (email, subject, message), and only the first blank one is
    ''' reported and focused. Text of only spaces counts as blank after trimming.
    ''' </summary>
    Private Function ValidateAllFields() As Boolean
        Dim bValid As Boolean = True
        Dim msg As String = "Mandatory Field(s)"

        If txtEmail.Text.Trim() = "" Then
            MessageBox.Show("Please enter Email ID!", msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtEmail.Focus()
            bValid = False
        ElseIf txtSubject.Text.Trim() = "" Then
            MessageBox.Show("Please enter Subject of Email!", msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtSubject.Focus()
            bValid = False
        ElseIf txtMessage.Text.Trim() = "" Then
            ' A blank message body is not an error on its own: answering Yes keeps bValid True and
            ' the save goes ahead with an empty Message.
            If MessageBox.Show("Empty Body content of Email! " + ControlChars.NewLine + "Do you want to continue", msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                txtMessage.Focus()
                bValid = False
            End If

        End If
        Return bValid
    End Function

    Public Function PrepareDataTable() As DataTable
        ' Every column, including the date, is typed as String. The table always holds at most the
        ' one row built here.
        Dim tblSupport As New DataTable("MstSupportLogMaster")
        Try
            With tblSupport
                .Columns.Add("EmailAddress", Type.GetType("System.String"))
                .Columns.Add("Subject", Type.GetType("System.String"))
                .Columns.Add("Message", Type.GetType("System.String"))
                .Columns.Add("SupportLogDate", Type.GetType("System.String"))

                Dim drRow As DataRow = Nothing
                drRow = .NewRow
                drRow("EmailAddress") = txtEmail.Text.Trim()
                drRow("Subject") = txtSubject.Text.Trim()
                drRow("Message") = txtMessage.Text.Trim()
                ' The date is stored as text: a two-digit day, an abbreviated month name and a
                ' four-digit year, separated by hyphens.
                drRow("SupportLogDate") = Format(Now(), "dd-MMM-yyyy")
                .Rows.Add(drRow)
            End With
        Catch ex As Exception
            MessageBox.Show("PrepareDataTable:" & ex.Message)
            Common.ErrorLog(Common.msgErrorLog, Environment.MachineName, Me.Name, "PrepareDataTable", ex.Message)
        End Try


        Return tblSupport
    End Function

    Private Sub SendMail()
        Dim strMessageContent As String = ""
        Try
            ' PrepareDataTable is called afresh here, so it reads the text boxes as they are at
            ' click time. The success message appears only when InsertUpdate returns True.
            If objCommon.InsertUpdate(PrepareDataTable, True, "") Then
                MessageBox.Show("Support Log Saved successfully!", "Support", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Rethrowing passes any failure up to pbxSendMessage_Click, which reports it through
            ' MessageShow_Error.
            Throw ex
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Each caption is drawn at the same offset (40, 8) with the same font, which is created and
    ''' disposed on every paint.
    ''' </summary>
    Private Sub pbxHome_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Home", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxReport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Reports", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxOptions_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Options", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxSupport_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Support", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxHelp_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Help", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub pbxSendMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxSendMessage.Click
        Try
            ' SendMail runs only after validation succeeds, so the user can cancel by answering No
            ' to the empty-body prompt.
            If ValidateAllFields() Then
                SendMail()
            End If

        Catch ex As Exception
            objCommon.MessageShow_Error(ex.Message)
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' MouseEnter and MouseLeave swap between the normal and hover images to give hover feedback.
    ''' </summary>
    Private Sub pbxSendMessage_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxSendMessage.MouseLeave
        pbxSendMessage.Image = My.Resources.addaddress
    End Sub

    Private Sub pbxSendMessage_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxSendMessage.MouseEnter
        pbxSendMessage.Image = My.Resources.addaddress_h
    End Sub

    ''' <summary>
    ''' The caption is drawn 40 pixels right and 8 pixels down from the box's corner.
    ''' </summary>
    Private Sub pbxSendMessage_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbxSendMessage.Paint
        Using fnt As New Font("Trebuchet MS", 10, FontStyle.Bold), br As New SolidBrush(Color.White)
            e.Graphics.DrawString("Send Message", fnt, br, 40, 8)
        End Using
    End Sub

    Private Sub frmSupport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        objCommon.InitialiseUserControlForms(Theme1)
        Call PrepareHelpToolTip()
    End Sub

    Private Sub Theme1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Theme1.Load

    End Sub

    Private Sub lk_mailto_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lk_mailto.LinkClicked
        Dim psi As ProcessStartInfo = New ProcessStartInfo()
        With psi
            ' The link text gets a mailto: prefix. UseShellExecute lets the shell hand that URI to
            ' the default mail handler, since it is not an executable path.
            .FileName = "mailto:" & lk_mailto.Text
            .UseShellExecute = True
        End With
        Process.Start(psi)
    End Sub

    Private Sub llblOnline_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblOnline.LinkClicked
        Dim psi As ProcessStartInfo = New ProcessStartInfo()

        With psi
            ' The label's text is passed unchanged as the address to open, so it must be something
            ' the shell can launch.
            .FileName = llblOnline.Text
            .UseShellExecute = True
        End With
        Process.Start(psi)

    End Sub
End Class
