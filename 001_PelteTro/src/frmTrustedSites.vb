''' <summary>
''' Lets the signed-in user edit their list of trusted web sites. On load, the user's trusted rows
''' are read from UsrSiteRestrictionList into the in-memory table dtWebSites, which is then bound to
''' the grid. Add and Remove change only that table, and new rows are numbered from autoID. A grid
''' click stores the row's id in UsrSiteListID, which Remove needs and every rebind clears. OK hands
''' the whole table to InsertToDB, which deletes and re-inserts the user's rows, while Cancel closes
''' without writing anything.
''' </summary>
Public Class frmTrustedSites

    ''' <summary>
    ''' dsWebSites holds the raw query result, and dtWebSites is the detached copy that the grid
    ''' binds to and that OK saves.
    ''' </summary>
    Dim dsWebSites As New DataSet, dtWebSites As New DataTable("UsrSiteTrustedList"), dtWebSitesOrg As New DataTable
    ''' <summary>
    ''' UsrSiteListID holds the id of the last clicked row as text, and an empty string means no row
    ''' is selected; autoID is the id the next added row will get.
    ''' </summary>
    Dim UsrSiteListID As String, autoID As Integer, UsrSite As String
    Dim objCommon As New Common
    Dim bPaint As Boolean = True

    Public Sub New()

        If bPaint Then

            InitializeComponent()

            Call Common.MakeRoundedForm(Me) '' definition of Procedure available in Common.vb

            Call Common.MakeRoundedControls(Me, True) '' definition of Procedure available in Common.vb

            ' Grid painting is done by shared handlers in Common, attached once here.
            AddHandler dgvWebSites.RowPostPaint, AddressOf Common.dgv_RowPostPaint
            AddHandler dgvWebSites.CellPainting, AddressOf Common.dgv_CellPainting

            bPaint = False

        End If

    End Sub

    ''' <summary>
    ''' Focused and unfocused colours mark which text box is active.
    ''' </summary>
    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddAddress.Enter
        CType(sender, TextBox).BackColor = Color.LightBlue
    End Sub

    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddAddress.Leave
        CType(sender, TextBox).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Builds the three-step help text shown by the help tooltip on EntryTheme1.
    ''' </summary>
    Private Sub PrepareHelpToolTip()

        Dim sMsg As String = ""

        sMsg = "1. Enter Websites in the format mentioned & click ""Add Address""."
        sMsg &= vbCrLf & "2. Select websites in the List and click on ""Remove Selected"" to remove it from list."
        sMsg &= vbCrLf & "3. Check the ""Disable Trusted List"" to avoid the Trusted Website List."

        With EntryTheme1
            .ToolTipText = sMsg
            .ToolTipTitle = "Trusted Sites Guide"
        End With

    End Sub

    Private Sub frmTrustedSites_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The Add button stays disabled until txtAddAddress_KeyUp sees non-blank text.
        txtAddAddress.Select()
        btnAddAddress.Enabled = False

        Call PrepareHelpToolTip() '' definition available in below code

        With EntryTheme1
            .pbxClose.Location = New Point(360, 0)
            .pbxMinimize.Location = New Point(318, 0)
            ' Help icon X is the close icon's X plus half its width, so with close at 360 and
            ' width 40 it sits at 380; its Y is the minimise height plus its own height.
            .pbxShowHelp.Location = New Point(CInt(.pbxClose.Location.X + .pbxClose.Width / 2), .pbxMinimize.Height + .pbxShowHelp.Height)
            .reg_close = True
        End With

        ' The table must be loaded before binding, because PopulateWebSite reads dtWebSites rather
        ' than its argument.
        PopulateWebsiteDataTable() '' definition available in below code
        PopulateWebSite(dtWebSites) '' definition available in below code

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Rebinds the grid to dtWebSites, leaves only column 1 visible, clears any selection and
    ''' resets UsrSiteListID so Remove needs a fresh click.
    ''' </summary>
    Private Sub PopulateWebSite(ByVal dt As DataTable)

        Try

            With dgvWebSites
                .DataSource = dtWebSites
                .Columns(0).Visible = False
                .Columns(2).Visible = False
                .Columns(3).Visible = False
                .Columns(1).Width = 310
                If dtWebSites.Rows.Count > 0 Then
                    ' Deselects the first row that the grid selects on bind, so nothing looks
                    ' picked until the user clicks.
                    .Rows(0).Selected = False
                End If
                .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
                UsrSiteListID = ""
            End With

        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "PopulateWebSite", ex.Message)

        End Try

    End Sub
    Private Sub PopulateWebsiteDataTable()

        Try
            ' Single quotes in the user name are doubled to keep the SQL literal intact; Flag 'E'
            ' marks rows that came from the database, unlike 'N' for added ones.
            dsWebSites = objCommon.CreateDataSet("Select SiteName as [Web Sites],UsrSiteListID,'E' as Flag from UsrSiteRestrictionList where UsrAccountID_FK='" & CStr(Common.gUserName).Replace("'", "''") & "' and IsTrusted=Yes")
            dtWebSites = dsWebSites.Tables(0).Copy
            dtWebSitesOrg = dtWebSites.Copy
            ' Max returns DBNull on an empty table, which becomes 0, so the first new id is 1;
            ' with stored ids 4 and 9, new rows start at 10.
            autoID = IIf(IsDBNull(dtWebSites.Compute("Max(UsrSiteListID)", "")) = True, 0, dtWebSites.Compute("Max(UsrSiteListID)", ""))
            autoID = autoID + 1
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "PopulateWebsiteDataTable", ex.Message)
        End Try

    End Sub
    Private Sub btnAddAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAddress.Click

        Try
            Dim drAdr As DataRow, sAdr As String
            If txtAddAddress.Text.Trim = "" Then
                objCommon.MessageShow_Error("Blank terms are prohibited.")
                txtAddAddress.Focus()
                Exit Sub
            End If
            drAdr = dtWebSites.NewRow
            sAdr = Trim(txtAddAddress.Text.ToLower).Replace("www", "").Replace("http://", "").Replace("https://", "").Replace("ftp://", "").Trim.ToString
            Dim aUrlSitesDomains() As String = sAdr.Split(".")
            Dim sDomainNames As String = "a,bitnet,ac,ad,ae,af,ag,ai,al,am,an,ao,aq,,ar,as,at,au,aw,az,ba,bb,bd,be,bf,bg,bh,bi,bj,bm,bn,bo,br,bs,bt,bv,bw,by,bz,ca,cc,cf,cg,ch,ci,ck,cl,cm,cn,co,com,cr,cs,cu,cv,cx,cy,cz,de,dj,dk,dm,do,dz,ec,edu,ee,eg,eh,er,es,et,"
            sDomainNames &= "fi,fj,fk,fm,fo,fr,fx,ga,gb,gd,ge,gf,gh,gi,gl,gm,gn,gov,gp,gq,gr,gs,gt,gu,gw,gy,hk,hm,hn,hr,ht,hu,id,ie,il,in,io,iq,ir,is,it,jm,jo,jp,ke,kg,kh,ki,km,kn,kp,kr,kw,ky,kz,la,lb,lc,li,lk,lr,ls,lt,lu,lv,"
            sDomainNames &= "ma,mc,md,mg,mh,mil,mk,ml,mm,mn,mo,mp,mq,mr,ms,mt,mu,mv,mw,mx,my,mz,na,nc,ne,net,nf,ng,ni,nl,no,np,nr,nt,nu,nz,om,org,pa,pe,pf,pg,ph,pk,pl,pm,pn,pr,pt,pw,py,qa,re,ro,ru,rw,"
            sDomainNames &= "sa,sb,sc,sd,se,sg,sh,si,sj,sk,sl,sm,sn,so,sr,st,su,sv,sy,sz,tc,td,tf,tg,th,tj,tk,tm,tn,to,tp,tr,tt,tv,tw,tz,ua,ug,uk,um,us,uy,uz,va,vc,ve,vg,vi,vn,vu,wf,ws,ye,yt,yu,za,zm,zr,zw,"
            ' The first dot-separated label is kept unless it is empty or, followed by a comma, is
            ' found in the list, in which case the second label is used. ".example.com" splits to
            ' "", "example", "com" and stores "example". Input that is a single listed label such
            ' as "com" has no second label, so the index error is logged and nothing is added.
            If (Not aUrlSitesDomains(0) = "") And (sDomainNames.Contains(aUrlSitesDomains(0) & ",") = False) Then
                drAdr("Web Sites") = aUrlSitesDomains(0)
            Else
                drAdr("Web Sites") = aUrlSitesDomains(1)
            End If
            ' Incrementing autoID after each add keeps ids unique within the table, which Remove's
            ' Select filter relies on.
            drAdr("UsrSiteListID") = autoID
            drAdr("Flag") = "N"
            dtWebSites.Rows.Add(drAdr)
            autoID = autoID + 1
            PopulateWebSite(dtWebSites)
            txtAddAddress.Text = ""
            txtAddAddress.Focus()
            btnAddAddress.Enabled = False
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "btnAddAddress_Click", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Removes only from dtWebSites; the database changes when OK saves the table.
    ''' </summary>
    Private Sub btnRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelected.Click

        Try
            If (Not UsrSiteListID = "") Then
                ' The filter is built as numeric text, for example "UsrSiteListID=10", and the
                ' first match is removed.
                Dim rowToRemove() As DataRow = dtWebSites.Select("UsrSiteListID=" & UsrSiteListID)
                dtWebSites.Rows.Remove(rowToRemove(0))
                PopulateWebSite(dtWebSites)
            Else
                objCommon.MessageShow_Error("Please Select an Item in Grid before Removing.")
            End If
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "btnRemoveSelected_Click", ex.Message)
        End Try

    End Sub

    Private Sub dgvWebSites_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvWebSites.CellClick
        If dgvWebSites.CurrentRow Is Nothing Then Exit Sub
        ' Reads the id from column 2 and the site name from column 1; if a read fails, the
        ' selection is cleared so Remove refuses to act.
        Dim r As Integer = dgvWebSites.CurrentRow.Index
        If r > -1 Then
            Try
                UsrSiteListID = Trim(dgvWebSites.Item(2, r).Value.ToString)
                UsrSite = Trim(dgvWebSites.Item(1, r).Value.ToString)
            Catch ex As Exception
                UsrSiteListID = ""
                objCommon.MessageShow_Error(ex.Message)
            Finally
                GC.Collect()
            End Try
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' OK saves and then closes; a failed save is shown and the form stays open with the list,
        ' so OK can save it again. Cancel closes without saving, so adds and removes made in the
        ' grid are lost.
        Try
            Call InsertToDB(dtWebSites)
        Catch ex As Exception
            objCommon.MessageShow_Error("The website list could not be saved. " & ex.Message)
            Exit Sub
        End Try
        Me.Dispose()

    End Sub

    Private Sub InsertToDB(ByVal dt As DataTable)

        Try
            ' Saving replaces all of the user's trusted rows. UsrSiteListID and Flag are not
            ' written back. If an insert fails, the exception is logged and passed on and the loop
            ' stops. The delete has already run, so only the rows inserted before the failure
            ' remain until the list is saved again.
            Dim sSql As String = "Delete from UsrSiteRestrictionList where UsrAccountID_FK='" & CStr(Common.gUserName).Replace("'", "''") & "' and IsTrusted=Yes"
            objCommon.ExecuteDML(sSql)
            For r As Integer = 0 To dt.Rows.Count - 1
                ' Each site name has its single quotes doubled, like the user name, before being
                ' placed in the insert.
                sSql = "Insert into UsrSiteRestrictionList(UsrAccountID_FK,SiteName,IsTrusted)values('" & CStr(Common.gUserName).Replace("'", "''") & "','" & dt.Rows(r)("Web Sites").ToString.Replace("'", "''") & "',Yes)"
                objCommon.ExecuteDML(sSql)
            Next
        Catch ex As Exception
            Common.ErrorLog("", Environment.MachineName, Me.Name, "InsertToDB", ex.Message)
            Throw
        End Try

    End Sub

    Private Sub txtAddAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAddAddress.KeyPress
        ' Return runs the add handler even while the button is disabled; that handler's blank
        ' check still rejects empty text.
        If (e.KeyChar = ChrW(Keys.Return)) Then
            btnAddAddress_Click(sender, e)
        End If
    End Sub

    Private Sub txtAddAddress_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAddAddress.KeyUp
        ' This only enables the button; it is disabled again on load and after each successful
        ' add.
        If Len(txtAddAddress.Text.Trim) > 0 Then
            btnAddAddress.Enabled = True
        End If
    End Sub

End Class
