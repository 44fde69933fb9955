' Drives a tabbed wizard for creating a cabinet. Load prepares the first page and the default
' values. cmdNext_Click and cmdPrev_Click move between pages, and tabbctrlNew_SelectedPageChanged
' reapplies button state, rights-based enabling and the name check whenever the page changes. The
' selected page's Tag is passed to ShowProgress as a step number from 1 to 7, which bolds that
' step in the progress label. Pages at indexes 2 and 5 are hidden once loading ends, so both
' navigation buttons jump by two around them. ShowTemplateList fills one of three template lookups
' from TEMPLATEMASTER, filtered by a template type code.
Imports GalbeRio.Constants
Imports System.ServiceProcess
Imports Microsoft.SqlServer.Management.Smo
Imports System.Configuration
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient
Imports System.Management
Imports System.Management.ManagementObject
Imports GalbeRio.ModMain
Imports GalbeRio.Win32
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Namespace ZenvaVan
Partial Public Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Hides the tab pages at indexes 2 and 5 and four checkboxes. These page indexes must match
    ''' the two-step jumps in cmdNext_Click and cmdPrev_Click, which skip exactly these pages.
    ''' </summary>
    Private Sub AppyZenvaVan4()
        tabbctrlNew.TabPages(2).PageVisible = False
        tabbctrlNew.TabPages(5).PageVisible = False
        chkSecurity.Visible = False
        chkSecurityE.Visible = False
        chkChangedOwner.Visible = False
        chkChangedOwnerE.Visible = False
    End Sub

    Private Sub frmCabinetWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj As Control
        Try
            LoadApplicationIcon(Me)
            ' Starts on page 0 and shows its step in the progress label. Prev is disabled because
            ' no page comes before the first one.
            tabbctrlNew.SelectedTabPageIndex = 0
            ShowProgress(tabbctrlNew.SelectedTabPage.Tag)
            cmdPrev.Enabled = False

            ' The icon is found by looking up the position of the "AUM2" key in IconArrayMain and
            ' using that position as an index into the main image list.
            PictIcon.Image = objMain.imglstMain.Images(IconArrayMain.IndexOf("AUM2"))
            PictIcon.Tag = 2
            pnlIcon.Visible = False
            LoadProfile()
            gvProfile.OptionsBehavior.Editable = True
            CreateTableSecurity()
            DefaultRightAssign()

            ' Enables every CheckEdit placed directly in pnlAudit; other control types keep their
            ' state, and the audit template lookup is turned off right after.
            obj = New Control
            For Each obj In pnlAudit.Controls
                If obj.GetType Is GetType(DevExpress.XtraEditors.CheckEdit) Then obj.Enabled = True
            Next
            lkupAuditTemplate.Enabled = False

            FillFields()
            CustomizeFields(ChkPropertyDisplay.Checked)
            ' Sets the defaults: the second notification type entry and an alert time of 07:00 PM.
            cmbNotifyType.SelectedIndex = 1
            cmbAlertTime.EditValue = "07:00 PM"
            CreateSectionTable()

            RdoSectype.SelectedIndex = 0

            ' The name box gets focus last, so the caret ends up there rather than on the tab
            ' page.
            tabbctrlNew.TabPages(0).Focus()
            txtName.Focus()
        Catch ex As System.Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs in Finally, so the pages and checkboxes are hidden even when a step above
            ' throws. This keeps the navigation jumps consistent with what is visible.
            AppyZenvaVan4()
        End Try
    End Sub

    ''' <summary>
    ''' Fills and opens the lookup that matches strProfileType ("Profile", "Security" or "Audit").
    ''' Only rows with USERTEMPLATE = 1 and type code PF, SE or AT are read. Any other string binds
    ''' nothing, and the empty DataSet is still disposed.
    ''' </summary>
    Private Sub ShowTemplateList(ByVal strProfileType As String)
        Dim ds As DataSet
        ds = New DataSet()
        Try
            Select Case strProfileType
                Case "Profile"
                    ' The query's column order matters. Column 0 (TEMPLATEID) becomes the value
                    ' member and is hidden, column 1 (TEMPNAME) is the display member, and column
                    ' 2 is the description.
                    ds = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'PF' and  USERTEMPLATE = 1")
                    ' Columns are cleared before they are added, so repeated calls do not stack
                    ' duplicate lookup columns.
                    lkupProfieTemplate.Properties.Columns.Clear()
                    lkupProfieTemplate.Properties.DataSource = ds.Tables(0)
                    lkupProfieTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))

                    lkupProfieTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupProfieTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString

                    lkupProfieTemplate.Properties.Columns(0).Caption = "ID"
                    lkupProfieTemplate.Properties.Columns(1).Caption = "Profile"
                    lkupProfieTemplate.Properties.Columns(0).Visible = False  ' This will hide ID column.

                    lkupProfieTemplate.Properties.GetDataSourceRowByDisplayValue(lkupProfieTemplate.EditValue)

                    lkupProfieTemplate.SendToBack()

                    lkupProfieTemplate.Visible = True
                    ' The popup opens at once, so the user can pick a template as soon as the list
                    ' is loaded.
                    lkupProfieTemplate.ShowPopup()
                    lkupProfieTemplate.Focus()
                Case "Security"
                    ' Only the security lookup clears its value before reloading, so an earlier
                    ' selection does not survive. The profile and audit lookups keep theirs.
                    lkupSecurityTemplate.EditValue = ""
                    ds = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'SE' and  USERTEMPLATE = 1")
                    lkupSecurityTemplate.Properties.Columns.Clear()
                    lkupSecurityTemplate.Properties.DataSource = ds.Tables(0)
                    lkupSecurityTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))

                    lkupSecurityTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupSecurityTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString

                    lkupSecurityTemplate.Properties.Columns(0).Caption = "ID"
                    lkupSecurityTemplate.Properties.Columns(1).Caption = "Security"
                    lkupSecurityTemplate.Properties.Columns(0).Visible = False  ' This will hide ID column.

                    lkupSecurityTemplate.Properties.GetDataSourceRowByDisplayValue(lkupSecurityTemplate.EditValue)

                    lkupSecurityTemplate.SendToBack()
                    lkupSecurityTemplate.Visible = True
                    lkupSecurityTemplate.ShowPopup()
                    lkupSecurityTemplate.Focus()

                Case "Audit"
                    ds = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'AT' and  USERTEMPLATE = 1")
                    lkupAuditTemplate.Properties.Columns.Clear()
                    lkupAuditTemplate.Properties.DataSource = ds.Tables(0)
                    lkupAuditTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))

                    lkupAuditTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupAuditTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString

                    lkupAuditTemplate.Properties.Columns(0).Caption = "ID"
                    lkupAuditTemplate.Properties.Columns(1).Caption = "Audit"
                    lkupAuditTemplate.Properties.Columns(0).Visible = False    ' This will hide ID column.

                    lkupAuditTemplate.Properties.GetDataSourceRowByDisplayValue(lkupAuditTemplate.EditValue)

                    lkupAuditTemplate.SendToBack()
                    lkupAuditTemplate.Visible = True
                    lkupAuditTemplate.ShowPopup()
                    lkupAuditTemplate.Focus()
            End Select
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs on every path through the Select, including when the query throws.
            ds.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the progress label so the segment for step pos (1 General through 7 Sections) is
    ''' wrapped in &lt;B&gt;…&lt;/B&gt;. For example, pos 3 bolds " » Security » ". Values outside 1
    ''' to 7 leave the label unchanged. Callers pass a page Tag, which is converted to Int16
    ''' implicitly.
    ''' </summary>
    Private Sub ShowProgress(ByVal pos As Int16)
        Try
            Dim strInitialstar As String
            strInitialstar = "  "
            Select Case pos
                Case 1
                    lblProgress.Text = strInitialstar & "<B>General » </B> &Profiles » Security » &Audit » &Columns » &Alerts » &Sections"
                Case 2
                    lblProgress.Text = strInitialstar & "General <B> » &Profiles » </B> Security » &Audit » &Columns » &Alerts » &Sections"
                Case 3
                    lblProgress.Text = strInitialstar & "General » &Profiles <B> » Security » </B> &Audit » &Columns » &Alerts » &Sections"
                Case 4
                    lblProgress.Text = strInitialstar & "General » &Profiles » Security <B> » &Audit » </B> &Columns » &Alerts » &Sections"
                Case 5
                    lblProgress.Text = strInitialstar & "General » &Profiles » Security » &Audit <B> » &Columns » </B> &Alerts » &Sections"
                Case 6
                    lblProgress.Text = strInitialstar & "General » &Profiles » Security » &Audit » &Columns <B> » &Alerts » </B> &Sections"
                Case 7
                    lblProgress.Text = strInitialstar & "General » &Profiles » Security » &Audit » &Columns » &Alerts <B> » &Sections </B>"
            End Select
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try
            ' On the last page, Next does nothing.
            If tabbctrlNew.SelectedTabPageIndex = tabbctrlNew.TabPages.Count - 1 Then
                Exit Sub

            ElseIf tabbctrlNew.SelectedTabPageIndex = 0 Then
                ' Page 0 needs a non-blank name before the wizard can move on; on failure the user
                ' is kept on page 0 with the caret in the name box.
                If txtName.Text.Trim = "" Then
                    XtraMessageBox.Show(Me, Message("A20"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 0
                    txtName.Focus()
                    Exit Sub

                ElseIf Checkstring(txtName.Text.Trim, "/\:*?""<>|") = True OrElse (txtName.Text.Trim.StartsWith(".") = True) Then
                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    tabbctrlNew.SelectedTabPageIndex = 0
                    txtName.Focus()
                    Exit Sub
                End If
            ElseIf tabbctrlNew.SelectedTabPageIndex = 1 Then ''Profile Tab
                If chkFromTempProfile.Checked Then
                    ' An unset EditValue converts to "", so having no selection counts as empty
                    ' too.
                    If Not (Convert.ToString(lkupProfieTemplate.EditValue) = "") Then
                    Else
                        XtraMessageBox.Show(Me, Message("A223"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Unchecking the template option lets a second Next press continue without
                        ' a template, so the user is not stuck on this page.
                        chkFromTempProfile.Checked = False
                        Exit Sub
                    End If
                End If
            ElseIf tabbctrlNew.SelectedTabPageIndex = 2 Then   '' Security tab
                If chkFromTempSec.Checked Then

                    If Not (Convert.ToString(lkupSecurityTemplate.EditValue) = "") Then
                    Else
                        XtraMessageBox.Show(Me, Message("A224"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        chkFromTempSec.Checked = False
                        Exit Sub
                    End If
                End If
            ElseIf tabbctrlNew.SelectedTabPageIndex = 3 Then '''Auditing tab
                If chkFromTempAudit.Checked Then
                    If Not (Convert.ToString(lkupAuditTemplate.EditValue) = "") Then
                    Else
                        XtraMessageBox.Show(Me, Message("A225"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        chkFromTempAudit.Checked = False
                        Exit Sub
                    End If
                End If
            End If
            ' Checked before the move. When the page one step ahead sits at index Count - 3, Next
            ' is disabled and Finish becomes the Enter-key button. For example, with a Count of 10
            ' this fires when leaving index 6 for index 7.
            If tabbctrlNew.SelectedTabPageIndex + 1 = tabbctrlNew.TabPages.Count - 3 Then
                cmdNext.Enabled = False
                Me.AcceptButton = cmdFinish
            End If
            cmdPrev.Enabled = True
            ' Indexes 1 and 4 jump by two, over the pages hidden by AppyZenvaVan4 (1 goes to 3, 4
            ' goes to 6); every other page moves by one. Changing SelectedTabPageIndex raises
            ' SelectedPageChanged, which re-enables both buttons and applies its per-page rules
            ' before the next line runs.
            If tabbctrlNew.SelectedTabPageIndex = 1 Or tabbctrlNew.SelectedTabPageIndex = 4 Then
                tabbctrlNew.SelectedTabPageIndex = tabbctrlNew.SelectedTabPageIndex + 2
            Else
                tabbctrlNew.SelectedTabPageIndex = tabbctrlNew.SelectedTabPageIndex + 1
            End If
            ' Enter is mapped to Next only if Next is still enabled after the page change;
            ' otherwise the Finish assignment stays.
            If cmdNext.Enabled Then Me.AcceptButton = cmdNext
            cmdNext.Focus()
            ShowProgress(tabbctrlNew.SelectedTabPage.Tag)

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the navigation in cmdNext_Click but does no validation when going back.
    ''' </summary>
    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        Try
            If tabbctrlNew.SelectedTabPageIndex = 0 Then Exit Sub
            ' Leaving index 1 means landing on the first page, so Prev is turned off ahead of
            ' time.
            If tabbctrlNew.SelectedTabPageIndex = 1 Then cmdPrev.Enabled = False
            cmdNext.Enabled = True
            ' Indexes 3 and 6 step back by two to skip the hidden pages 2 and 5, matching the
            ' forward jumps.
            If tabbctrlNew.SelectedTabPageIndex = 3 Or tabbctrlNew.SelectedTabPageIndex = 6 Then
                tabbctrlNew.SelectedTabPageIndex = tabbctrlNew.SelectedTabPageIndex - 2
            Else
                tabbctrlNew.SelectedTabPageIndex = tabbctrlNew.SelectedTabPageIndex - 1
            End If
            ShowProgress(tabbctrlNew.SelectedTabPage.Tag)
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every page change, whether it comes from the buttons, from code setting the index,
    ''' or from clicking a tab header.
    ''' </summary>
    Private Sub tabbctrlNew_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabbctrlNew.SelectedPageChanged
        Try
            cmdPrev.Enabled = True
            cmdNext.Enabled = True
            Dim strCaption As String
            ' Leaving the page tagged 1 rechecks the name. On failure the user is sent back to
            ' index 0, which raises this event again for that move. That nested call sets the
            ' buttons and the progress label, and this outer call then exits early.
            If e.PrevPage.Tag = 1 Then
                If txtName.Text.Trim = "" Then
                    XtraMessageBox.Show(Me, Message("A20"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tabbctrlNew.SelectedTabPageIndex = 0
                    txtName.Focus()
                    Exit Sub
                ElseIf Checkstring(txtName.Text.Trim, "/\:*?""<>|") = True OrElse (txtName.Text.Trim.StartsWith(".") = True) Then
                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    tabbctrlNew.SelectedTabPageIndex = 0
                    txtName.Focus()
                    Exit Sub
                End If
            End If
            ' The Tag is read as a string and compared with numeric cases through implicit
            ' conversion, so a Tag of "7" matches Case 7.
            strCaption = tabbctrlNew.SelectedTabPage.Tag.ToString

            Select strCaption
                Case 1
                    cmdPrev.Enabled = False
                Case 4                       ''''Audit configuration
                    ' The audit panel can be used only when the user holds the SETAUDITSETTINGS
                    ' application right.
                    pnlAudit.Enabled = Applicationright(APPRIGHT.SETAUDITSETTINGS)
                Case 7  ''section  
                    ' The section editing controls are enabled or disabled as one group, following
                    ' the CREATESECTIONS right. On this step Next is always off and Finish takes
                    ' Enter, whatever the right.
                    If Applicationright(APPRIGHT.CREATESECTIONS) = True Then
                        RdoSectype.Enabled = True
                        cmdAddSection.Enabled = True
                        cmdRemoveSection.Enabled = True
                        cmdEditSection.Enabled = True
                        cmdUpSec.Enabled = True
                        cmdDownSec.Enabled = True
                        chkSubsettingsE.Enabled = True
                    Else
                        RdoSectype.Enabled = False
                        cmdAddSection.Enabled = False
                        cmdRemoveSection.Enabled = False
                        cmdEditSection.Enabled = False
                        cmdUpSec.Enabled = False
                        cmdDownSec.Enabled = False
                        chkSubsettingsE.Enabled = False
                    End If
                    cmdNext.Enabled = False
                    Me.AcceptButton = cmdFinish
            End Select


            ShowProgress(tabbctrlNew.SelectedTabPage.Tag)
        Catch ex1 As Exception
            WriteLog(ex1.ToString)
            If show_error Then
                MessageBox.Show(ex1.ToString)
            End If
        End Try
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' When the form is shown modally, setting DialogResult closes it and returns Cancel to the
        ' caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
End Namespace
