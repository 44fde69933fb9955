' Handles both the OK and Apply buttons of the file, folder and drawer edit dialog, for one item
' or several (IsMultiple). It first validates the name, the required profile fields and the email
' alert settings, and any failure shows a message and exits with the dialog still open.
' SetParametrSetting or SetParametrSettingMultiple then fills strTabSeq and strTabRe, and an empty
' strTabSeq closes the dialog without saving. Otherwise every tab's edits go into the parallel
' arrParam/arrValue lists and one UPDATE_FOLDER_FILE_DRAWER call, inside a transaction this method
' may own, with a socket rename request for a changed file extension before commit. After commit
' the view is refreshed and the change flags are cleared; OK closes the form, while Apply reloads
' alert and section state and disables itself.
Imports System.Net.Sockets
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.Data

Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Both buttons share this handler, and sender.Text near the end decides whether the form
    ''' closes. Several validation exits set blnClose = True before leaving.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click, CmdApply.Click
        ' Set just before the wait dialog opens, so the Finally block can close that dialog if the
        ' stored procedure throws; it is cleared once the dialog is closed normally, so the dialog
        ' is not closed twice.
        Dim blnLocal As Boolean = False
        ' True only when this method started the transaction. Commit, rollback and the post-save
        ' refresh run only in that case, so an outer transaction that is already open is left to
        ' whoever opened it.
        Dim blnTran As Boolean = False
        Dim strTabSeq As String
        Dim strTabRe As String
        ' These two are left uninitialised, so they start as Nothing; VB treats Nothing = "" as
        ' True, which lets the first ticked profile row take the first branch in the loop below.
        Dim strProfiledValue As String
        Dim strDefaultValue As String
        Try
            ' The file size thread is told to stop before saving, so it does not keep running while
            ' the dialog saves or closes.
            blnStopFileSizeThread = True

            'to avoid argument Path should not be empty like exception
            If CmdApply.Enabled = False Then
                ' A disabled Apply means nothing is pending (it is disabled after a successful
                ' Apply), so OK just closes without building paths from fields that may be empty.
                Me.Close()
                Exit Sub
            End If

            Dim Ud As Integer
            Dim a As Integer
            Dim strGUIDs As String
            Dim strRight As String
            Dim strRightSet As String
            Dim ui As Integer
            Dim ai As Integer
            Dim strAudit As String
            Dim I As Integer
            Dim strPdfAlertFlags As String

            If IsMultiple = False Then

                ' Length check, only for a single item with no collection: the location text up to
                ' its last backslash, plus "\" and the new name, must not exceed 256 characters.
                ' For example, lblLoc "D:\Cab\old.txt" with name "new.txt" checks
                ' "D:\Cab\new.txt".
                If strFileFolCollection.Length = 0 Then
                    If Trim(lblLoc.Text).Length > 0 Then
                        If Trim(lblLoc.Text.Substring(0, lblLoc.Text.LastIndexOf("\"))).Length > 0 Then
                            If Trim(lblLoc.Text.Substring(0, lblLoc.Text.LastIndexOf("\")) & "\" & txtName.Text).Length > 256 Then
                                XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' When IsFileFolderExist reports the item gone, IsDrawer on the same ID picks
                ' which of two messages is shown; either way nothing is saved.
                If IsFileFolderExist(Me.strFileFolderID) = True Then
                Else
                    If IsDrawer(Me.strFileFolderID) = True Then
                        XtraMessageBox.Show(Message("A163"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        XtraMessageBox.Show(Message("A105"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                If Trim(txtName.Text) = "" Then
                    XtraMessageBox.Show(Message("A98"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' A blank name is refused and the textbox is refilled with the stored name
                    ' from drObj.
                    txtName.Text = drObj("Name")
                    blnClose = True
                    Exit Sub
                Else
                    ' Checkstring is given the forbidden characters plus the double quote, and a
                    ' leading "." is also refused; the message lists the characters without the
                    ' quote.
                    If Checkstring(txtName.Text.Trim, "\/:*?<>|""") Or txtName.Text.Trim.StartsWith(".") Then
                        XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtName.Focus()
                        blnClose = True
                        Exit Sub
                    End If
                    ' Case-insensitive duplicate check among non-deleted rows that share this
                    ' item's FOLDERHEADER (null treated as ''), excluding the item itself. Single
                    ' quotes are doubled for the SQL literal. Any scalar result other than "-1"
                    ' counts as a clash.
                    If Not objDB.cmdExecuteScalar("select FOLDERNAME from FOLDERSTRUCTURE where Upper(FOLDERNAME) = '" & Replace(UCase(Trim(txtName.Text)), "'", "''") & "' and isnull(FOLDERHEADER,'')  = (Select isnull(FOLDERHEADER,'') from folderstructure where folderid = '" & Replace(Me.strFileFolderID, "'", "''") & "') and FOLDERID  <> '" & Replace(Me.strFileFolderID, "'", "''") & "' AND FOLDERDELETEFLAG <> 'Y'", False) = "-1" Then
                        XtraMessageBox.Show(objMain, Message("A23") & " '" & Trim(txtName.Text) & "' " & Message("A24"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtName.Focus()
                        Exit Sub
                    End If
                End If
            End If

            'Profile Checking
            If tabctrlNew.TabPages(2).PageVisible Then

                ' In multiple mode the required-field check runs only while tab page 2 has
                ' ImageIndex 0; in single mode it runs whenever that page is visible. A failure
                ' switches to page 2.
                If IsMultiple Then

                    If tabctrlNew.TabPages(2).ImageIndex = 0 Then
                        If ProfileProperties1.checkrequiredField() = False Then
                            tabctrlNew.SelectedTabPageIndex = 2
                            Exit Sub
                        End If
                    End If
                Else
                    If ProfileProperties1.checkrequiredField() = False Then
                        tabctrlNew.SelectedTabPageIndex = 2
                        Exit Sub
                    End If
                End If

            End If

            ' Decides whether alert settings must be validated. With the name editor enabled, the
            ' flag is true if a name is typed or any event box is ticked. With it disabled, the
            ' flag is true only when chkSubsettingsEmail's state differs from the value held in
            ' its Tag.
            If txtEmailAlertName.Enabled = True Then
                If txtEmailAlertName.Text.Trim <> "" Then
                    blnEmailAlertSettingCheck = True
                Else
                    If chkAddE.Checked Or chkAuditE.Checked Or chkCheckedInE.Checked Or chkCheckedoutE.Checked Or chkCopyE.Checked Or chkMoveE.Checked _
                        Or chkMoved2TrashE.Checked Or chkPerDeletedE.Checked Or chkPerDeletedE.Checked Or chkProfileE.Checked Or chkRenameE.Checked _
                        Or chkRestoreE.Checked Or chkVersionE.Checked Or chkViewE.Checked Or chkSecurityE.Checked Or chkChangedOwnerE.Checked _
                         Or chkRouteE.Checked Or chkExportE.Checked Or chkOverwriteE.Checked Or chkPrintE.Checked Or chkNotesE.Checked Then

                        blnEmailAlertSettingCheck = True
                    Else
                        blnEmailAlertSettingCheck = False
                    End If
                End If
            Else
                If chkSubsettingsEmail.Checked = chkSubsettingsEmail.Tag Then
                    blnEmailAlertSettingCheck = False
                Else
                    blnEmailAlertSettingCheck = True
                End If
            End If

            ' Ticking chkSubsettingsEmail with no event box ticked is refused, and page 6 (the
            ' alert page) is shown.
            If chkAddE.Checked = False And chkAuditE.Checked = False And chkCheckedInE.Checked = False And chkCheckedoutE.Checked = False And chkCopyE.Checked = False And chkMoveE.Checked = False _
            And chkMoved2TrashE.Checked = False And chkPerDeletedE.Checked = False And chkPerDeletedE.Checked = False And chkProfileE.Checked = False And chkRenameE.Checked = False _
            And chkRestoreE.Checked = False And chkVersionE.Checked = False And chkViewE.Checked = False And chkSecurityE.Checked = False And chkChangedOwnerE.Checked = False _
             And chkRouteE.Checked = False And chkExportE.Checked = False And chkOverwriteE.Checked = False And chkPrintE.Checked = False And chkNotesE.Checked = False And chkSubsettingsEmail.Checked = True Then

                XtraMessageBox.Show(Me, Message("A281"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tabctrlNew.SelectedTabPageIndex = 6
                blnClose = True
                Exit Sub
            End If

            ' Alert checks run in a fixed order: name present, at least one event ticked, user
            ' email known, EnableEmailAlerts on, ClientSideAlert on. Only the first failure is
            ' reported.
            If blnEmailAlertSettingCheck = True Then
                If txtEmailAlertName.Text.Trim = "" Then
                    XtraMessageBox.Show(Me, Message("A217"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    tabctrlNew.SelectedTabPageIndex = 6
                    txtEmailAlertName.Focus()
                    blnClose = True
                    Exit Sub
                ElseIf chkAddE.Checked = False And chkAuditE.Checked = False And chkCheckedInE.Checked = False And chkCheckedoutE.Checked = False And chkCopyE.Checked = False And chkMoveE.Checked = False _
                           And chkMoved2TrashE.Checked = False And chkPerDeletedE.Checked = False And chkPerDeletedE.Checked = False And chkProfileE.Checked = False And chkRenameE.Checked = False _
                           And chkRestoreE.Checked = False And chkVersionE.Checked = False And chkViewE.Checked = False And chkSecurityE.Checked = False And chkChangedOwnerE.Checked = False _
                            And chkRouteE.Checked = False And chkExportE.Checked = False And chkOverwriteE.Checked = False And chkPrintE.Checked = False And chkNotesE.Checked = False Then
                    XtraMessageBox.Show(Me, Message("A293"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    tabctrlNew.SelectedTabPageIndex = 6
                    chkAllE.Focus()
                    blnClose = True
                    Exit Sub
                ElseIf strUserEmail = "" Then
                    ' The last three failures also call ResetFlags, disable the name editor and
                    ' clear the check flag. A retry then takes the disabled-editor branch above,
                    ' where only the subsettings box can require validation.
                    XtraMessageBox.Show(Me, Message("A231"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    blnClose = True
                    ResetFlags()
                    txtEmailAlertName.Enabled = False
                    blnEmailAlertSettingCheck = False
                    tabctrlNew.SelectedTabPageIndex = 6
                    Exit Sub
                ElseIf SMTPSettings.EnableEmailAlerts = False Then
                    XtraMessageBox.Show(Me, Message("A269"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    blnClose = True
                    ResetFlags()
                    txtEmailAlertName.Enabled = False
                    blnEmailAlertSettingCheck = False
                    tabctrlNew.SelectedTabPageIndex = 6
                    Exit Sub
                ElseIf SMTPSettings.ClientSideAlert = False Then
                    XtraMessageBox.Show(Me, Message("A270"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    blnClose = True
                    ResetFlags()
                    txtEmailAlertName.Enabled = False
                    blnEmailAlertSettingCheck = False
                    tabctrlNew.SelectedTabPageIndex = 6
                    Exit Sub
                End If
            End If

            ' These are passed to SetParametrSetting or SetParametrSettingMultiple. Afterwards an
            ' empty strTabSeq means no tab needs saving: the validation rule runs if
            ' objEPValidation exists, and the form closes without a transaction.
            strTabSeq = ""
            strTabRe = ""
            'Save Proifile Records

            If IsMultiple Then

                SetParametrSettingMultiple(strTabSeq, strTabRe)

            Else
                SetParametrSetting(strTabSeq, strTabRe)

            End If
            If strTabSeq = "" Then
                If Not IsNothing(objEPValidation) Then
                    objEPValidation.checkRule()
                End If

                Me.Close()
                Exit Sub
            End If
            ' Starts a transaction only when none is open, and records ownership in blnTran.
            If objDB.blnTran = False Then
                Call objDB.BeginTran()
                blnTran = True
            End If
            ' The two lists are positional: the Nth name pairs with the Nth value. Each branch
            ' below must add matching entries in the same order. Where names are added in a batch
            ' (DESC..REOCR, SECTIONID..SECTYPE), the values that follow must keep that order.
            arrParam = New ArrayList
            arrValue = New ArrayList

            ' Unticking the email subsettings box relative to its Tag deletes this user's alerts
            ' for the item through DELETEEMAILALERTS with DELETEALL "3". Every "6" is then removed
            ' from strTabSeq, so "0126" becomes "012".
            If IsNothing(chkSubsettingsEmail.Tag) = False Then
                If chkSubsettingsEmail.Checked <> chkSubsettingsEmail.Tag Then
                    If chkSubsettingsEmail.Checked = False Then
                        arrParam.Add("EMAILALERTID")
                        arrValue.Add(Convert.ToString(txtEmailAlertName.Tag))

                        arrParam.Add("FOLDERID")
                        arrValue.Add(Me.strFileFolderID)

                        arrParam.Add("UID")
                        arrValue.Add(strUserId)

                        arrParam.Add("DELETEALL")
                        arrValue.Add("3")

                        objDB.storeProcedureNonQuery("DELETEEMAILALERTS", arrParam, arrValue)

                        strTabSeq = strTabSeq.Replace("6", "")
                    End If
                End If
            End If

            ' The lists were reused for the delete call, so they are emptied before the main
            ' parameter set is built; UID is always the first pair.
            arrParam.Clear()
            arrValue.Clear()

            arrParam.Add("UID")
            arrValue.Add(strUserId)

            ' Profile parameters. A single file (FL prefix, no collection) sends nulls. A folder
            ' (FD) or a multi-item collection depends on rdoProfileOption. An ID with neither
            ' prefix and no collection adds none of the three pairs.
            If Me.strFileFolderID.StartsWith("FL") = True And Me.strFileFolCollection.Length = 0 Then
                arrParam.Add("PFID")
                arrValue.Add(DBNull.Value)

                arrParam.Add("PROFILEVALUE")
                arrValue.Add(DBNull.Value)

                arrParam.Add("DEFAULTVALUE")
                arrValue.Add(DBNull.Value)
            ElseIf Me.strFileFolderID.StartsWith("FD") = True Or Me.strFileFolCollection.Length > 0 Then

                If rdoProfileOption.SelectedIndex = 1 Then 'Assign Selected Profiles

                    ' A profile template ID held in pbxDeletePT.Tag is sent as PFID. Otherwise the
                    ' ticked gvProfile rows are joined into parallel lists. For example, ticked P1
                    ' (default) and P3 (not default) give PROFILEVALUE "P1,P3" and DEFAULTVALUE
                    ' "1,0".
                    If Not pbxDeletePT.Tag = Nothing Then
                        arrParam.Add("PFID")
                        arrValue.Add(pbxDeletePT.Tag)

                        arrParam.Add("PROFILEVALUE")
                        arrValue.Add(DBNull.Value)

                        arrParam.Add("DEFAULTVALUE")
                        arrValue.Add(DBNull.Value)

                    Else
                        arrParam.Add("PFID")
                        arrValue.Add(DBNull.Value)

                        If blnProfile = True Then
                            For Ud = 0 To gvProfile.RowCount - 1
                                If gvProfile.GetRowCellValue(Ud, gvProfile.Columns("colAdd")) = True Then
                                    If strProfiledValue = "" Then
                                        strProfiledValue = gvProfile.GetRowCellValue(Ud, gvProfile.Columns("colProfId"))
                                        If gvProfile.GetRowCellValue(Ud, gvProfile.Columns("colDefault")) = True Then
                                            strDefaultValue = "1"
                                        Else
                                            strDefaultValue = "0"
                                        End If
                                    Else
                                        If gvProfile.GetRowCellValue(Ud, gvProfile.Columns("colDefault")) = True Then
                                            strDefaultValue = strDefaultValue & ",1"
                                        Else
                                            strDefaultValue = strDefaultValue & ",0"
                                        End If
                                        strProfiledValue = strProfiledValue & "," & gvProfile.GetRowCellValue(Ud, gvProfile.Columns("colProfId"))
                                    End If

                                End If
                            Next


                        Else
                            ' When the profile tab was not changed, empty strings are sent rather
                            ' than nulls.
                            strProfiledValue = ""
                            strDefaultValue = ""
                        End If

                        arrParam.Add("PROFILEVALUE")
                        arrValue.Add(strProfiledValue)

                        arrParam.Add("DEFAULTVALUE")
                        arrValue.Add(strDefaultValue)
                    End If

                ElseIf rdoProfileOption.SelectedIndex = -1 Then 'Clear All

                    arrParam.Add("PFID")
                    arrValue.Add(DBNull.Value)

                    arrParam.Add("PROFILEVALUE")
                    arrValue.Add(DBNull.Value)

                    arrParam.Add("DEFAULTVALUE")
                    arrValue.Add(DBNull.Value)

                Else
                    ' Index 0 sends the parent's template ID and index 2 sends the one in
                    ' pbxDeletePT.Tag. Any other index adds no PFID pair at all, while
                    ' PROFILEVALUE and DEFAULTVALUE are still added as nulls.
                    If rdoProfileOption.SelectedIndex = 0 Then 'Inherit from Parent
                        arrParam.Add("PFID")
                        arrValue.Add(ParentProfTID)

                    ElseIf rdoProfileOption.SelectedIndex = 2 Then

                        arrParam.Add("PFID")
                        arrValue.Add(pbxDeletePT.Tag)
                    Else


                    End If

                    arrParam.Add("PROFILEVALUE")
                    arrValue.Add(DBNull.Value)

                    arrParam.Add("DEFAULTVALUE")
                    arrValue.Add(DBNull.Value)

                End If

            End If

            ' The property ID and value lists from ProfileProperties1 are each sent with a "Š"
            ' character appended.
            arrParam.Add("PROFILEID")
            arrValue.Add(ProfileProperties1.ProfileId)

            arrParam.Add("PROPERTYIDS")
            arrValue.Add(ProfileProperties1.PropertyID & "Š")

            arrParam.Add("PROPERTYVALS")
            arrValue.Add(ProfileProperties1.PropertyValue & "Š")

            ' Option 1 builds the user and rights lists from dtRight, skipping the row whose first
            ' column is "GR0001". USERVALUE joins the GUIDs with commas. RIGHTVALUE joins, per
            ' row, columns 2 to 13 (twelve values) run together, with rows separated by commas.
            If rdoSecurityOption.SelectedIndex = 1 Then 'Assign Selected Securities

                arrParam.Add("SEID")
                arrValue.Add(DBNull.Value)

                strGUIDs = ""
                strRightSet = ""
                strRight = ""

                If blnSecurity = True Then
                    ' Example: two kept rows U1 and U2, whose columns 2–13 concatenate to
                    ' "110000000000" and "101000000000", give USERVALUE "U1,U2," and RIGHTVALUE
                    ' "110000000000,101000000000,". strGUIDs only buffers the second and later
                    ' rows. With no rows kept, both values are ",".
                    For ui = 0 To dtRight.Rows.Count - 1
                        If (dtRight.Rows(ui).Item(0) = "GR0001") = False Then

                            If strRight.Trim = "" Then
                                strRight = dtRight.Rows(ui).Item("GUID")
                            Else
                                strRight = strRight & "," & dtRight.Rows(ui).Item("GUID")
                            End If
                            If strRightSet.Trim = "" Then
                                For a = 2 To 13
                                    strRightSet = strRightSet & dtRight.Rows(ui).Item(a)
                                Next
                            Else
                                For ai = 2 To 13
                                    strGUIDs = strGUIDs & dtRight.Rows(ui).Item(ai)
                                Next

                                strRightSet = strRightSet & "," & strGUIDs
                                strGUIDs = ""
                            End If
                        End If
                    Next
                End If


                arrParam.Add("USERVALUE")
                arrValue.Add(strRight & ",")

                arrParam.Add("RIGHTVALUE")
                arrValue.Add(strRightSet & ",")

            ElseIf rdoSecurityOption.SelectedIndex = -1 Then 'Clear All

                arrParam.Add("SEID")
                arrValue.Add(DBNull.Value)

                arrParam.Add("USERVALUE")
                arrValue.Add(DBNull.Value)

                arrParam.Add("RIGHTVALUE")
                arrValue.Add(DBNull.Value)

            Else
                ' As with profiles, index 0 takes the parent's security template and index 2 takes
                ' pbxDeleteST.Tag. Other indexes add no SEID pair.
                If rdoSecurityOption.SelectedIndex = 0 Then 'Inherit from Parent
                    arrParam.Add("SEID")
                    arrValue.Add(ParentSecTID)

                ElseIf rdoSecurityOption.SelectedIndex = 2 Then

                    arrParam.Add("SEID")
                    arrValue.Add(pbxDeleteST.Tag)
                Else


                End If

                arrParam.Add("USERVALUE")
                arrValue.Add(DBNull.Value)

                arrParam.Add("RIGHTVALUE")
                arrValue.Add(DBNull.Value)

            End If


            ' Audit: option 1 sends getAuditflags' string with no template. Index 0 takes the
            ' parent template and index 2 takes pbxDeleteAT.Tag. Any other index adds a null ATID
            ' only in multiple mode, and AUDITVALUE is null in all of these cases.
            If rdoAuditOption.SelectedIndex = 1 Then 'Add Any

                arrParam.Add("ATID")
                arrValue.Add(DBNull.Value)

                arrParam.Add("AUDITVALUE")
                strAudit = getAuditflags()

                arrValue.Add(strAudit)
            ElseIf rdoAuditOption.SelectedIndex = -1 Then 'Clear All
                arrParam.Add("ATID")
                arrValue.Add(DBNull.Value)

                arrParam.Add("AUDITVALUE")
                arrValue.Add(DBNull.Value)

            Else
                If rdoAuditOption.SelectedIndex = 0 Then 'Inherit from Parent
                    arrParam.Add("ATID")
                    arrValue.Add(ParentAuditTID)

                ElseIf rdoAuditOption.SelectedIndex = 2 Then

                    arrParam.Add("ATID")
                    arrValue.Add(pbxDeleteAT.Tag)
                Else
                    If IsMultiple = True Then

                        arrParam.Add("ATID")
                        arrValue.Add(DBNull.Value)
                    End If
                End If


                arrParam.Add("AUDITVALUE")
                arrValue.Add(DBNull.Value)

            End If

            ' Column chooser data is sent only when dsAssgProp has a table and the chooser was
            ' changed. Each row adds "propertyid," and "OrderId,", so the two lists stay aligned.
            Dim strColumnPropertyIds As String = ""
            Dim strColumnOrderIndexes As String = ""
            If dsAssgProp.Tables.Count > 0 And blnColoumnChoser = True Then

                For ui = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    If strColumnPropertyIds = "" Then
                        strColumnPropertyIds = dsAssgProp.Tables(0).Rows(ui)("propertyid") & ","
                        strColumnOrderIndexes = dsAssgProp.Tables(0).Rows(ui)("OrderId") & ","
                    Else
                        strColumnPropertyIds = strColumnPropertyIds & dsAssgProp.Tables(0).Rows(ui)("propertyid") & ","
                        strColumnOrderIndexes = strColumnOrderIndexes & dsAssgProp.Tables(0).Rows(ui)("OrderId") & ","
                    End If
                Next
                ' With no assigned columns but ChkPropertyDisplay ticked, a single entry "DC0000,"
                ' with order "1," is sent. An empty list becomes null.
                If strColumnPropertyIds = "" AndAlso ChkPropertyDisplay.Checked = True Then
                    strColumnPropertyIds = "DC0000,"
                    strColumnOrderIndexes = "1,"
                End If
            End If

            arrParam.Add("COLUMNPROPERTYVALUES")
            If strColumnPropertyIds = "" Then
                arrValue.Add(DBNull.Value)
            Else
                arrValue.Add(strColumnPropertyIds)
            End If

            arrParam.Add("COLUMNORDERINDEX")
            If strColumnOrderIndexes = "" Then
                arrValue.Add(DBNull.Value)
            Else
                arrValue.Add(strColumnOrderIndexes)
            End If
            ' Alert name, flags from getEmailAlertflags and the three frequency texts are always
            ' added, whatever the alert state.
            arrParam.Add("ANAME")
            arrValue.Add(txtEmailAlertName.Text)

            arrParam.Add("ALERTVALUE")
            strPdfAlertFlags = ""
            strPdfAlertFlags = getEmailAlertflags()

            arrValue.Add(strPdfAlertFlags)

            arrParam.Add("FREQTYPE")
            arrValue.Add(cmbNotifyType.Text)

            arrParam.Add("FREQDAY")
            arrValue.Add(cmbDay.Text)

            arrParam.Add("FREQTIME")
            arrValue.Add(cmbAlertTime.Text)
            ' strTabSeq and strTabRe go through as left by the settings call, minus any "6"
            ' removed above.
            arrParam.Add("TABSEQUENCE")
            arrValue.Add(strTabSeq)

            arrParam.Add("TABRECURSIVE")
            arrValue.Add(strTabRe)

            arrParam.Add("FFCOLLECTION")

            ' A single item sends its own ID followed by a comma. Otherwise the stored collection
            ' string is sent unchanged.
            If strFileFolCollection = "" Then
                arrValue.Add(strFileFolderID & ",")
            Else
                arrValue.Add(strFileFolCollection)
            End If


            arrParam.Add("ICONID")
            ' Icon: a single file sends null and a single folder sends PictIcon.Tag. A multi-item
            ' edit sends the icon only if blnIconChange is set.
            If Me.strFileFolderID.StartsWith("FL") = True And Me.strFileFolCollection.Length = 0 Then
                arrValue.Add(DBNull.Value)
            ElseIf Me.strFileFolCollection.Length = 0 Then
                arrValue.Add(PictIcon.Tag)
            Else
                If blnIconChange = True Then
                    arrValue.Add(PictIcon.Tag)
                Else
                    arrValue.Add(DBNull.Value)
                End If
            End If

            arrParam.Add("DESC")

            arrParam.Add("NAME")

            arrParam.Add("VNOTE")

            arrParam.Add("REOCR")

            ' The four DESC/NAME/VNOTE/REOCR values follow in name order. A single item sends its
            ' field values and an OCR flag from chkReOCR. A multi-item edit turns blank
            ' description or version into null, always sends a null name and never requests
            ' re-OCR.
            If strFileFolCollection = "" Then
                arrValue.Add(Me.txtDescr.Text)
                arrValue.Add(Me.txtName.Text)
                arrValue.Add(Me.txtVer.Text)
                If chkReOCR.CheckState = CheckState.Checked Then
                    arrValue.Add(OCR.ReOCR)
                Else
                    arrValue.Add(OCR.NotdoOCRScan)
                End If
            Else

                If txtDescr.Text = "" Then
                    arrValue.Add(DBNull.Value)
                Else
                    arrValue.Add(Me.txtDescr.Text)
                End If

                arrValue.Add(DBNull.Value)

                If txtVer.Text = "" Then
                    arrValue.Add(DBNull.Value)
                Else
                    arrValue.Add(Me.txtVer.Text)
                End If
                arrValue.Add(OCR.NotdoOCRScan)
            End If

            Dim strSecName As String
            Dim strSecDesc As String
            Dim strClrNo As String
            Dim j As Integer
            Dim strSectionIds As String
            Dim strTransType As String
            Dim strSecIndex As String


            strSecName = ""
            strSectionIds = ""
            ' Seven section names are added here; the seven values come after both loops, with
            ' SECTYPE last.
            arrParam.Add("SECTIONID")
            arrParam.Add("SECTIONNAME")
            arrParam.Add("SECTIONDESC")
            arrParam.Add("SECTIONCOLOR")
            arrParam.Add("SECTIONMODE")
            arrParam.Add("SECORDID")
            arrParam.Add("SECTYPE")
            If gvSection.RowCount > 0 Then
                For I = 0 To gvSection.RowCount - 1
                    ' After the section radio changed, rows marked "X" are switched to "E" in the
                    ' grid itself. That brings them into the lists built next.
                    If blnSecRadioChange = True Then
                        If gvSection.GetRowCellValue(I, "TransType").ToString = "X" Then
                            gvSection.SetRowCellValue(I, "TransType", "E")
                        End If
                    End If

                    ' Rows still marked "X" are skipped. Each kept row adds its ID (null becomes
                    ' "0"), name, description, colour, TransType and grid row index. For example,
                    ' rows 0 and 2 kept with row 1 as "X" give SECORDID "0,2".
                    If gvSection.GetRowCellValue(I, "TransType").ToString <> "X" Then
                        If strSectionIds = "" Then
                            strSectionIds = IIf(IsDBNull(gvSection.GetRowCellValue(I, "SectionID")), "0", gvSection.GetRowCellValue(I, "SectionID"))
                        Else
                            strSectionIds = strSectionIds & "," & IIf(IsDBNull(gvSection.GetRowCellValue(I, "SectionID")), "0", gvSection.GetRowCellValue(I, "SectionID"))
                        End If
                        If strSecName = "" Then
                            strSecName = gvSection.GetRowCellValue(I, "SectionName")
                            strSecDesc = gvSection.GetRowCellValue(I, "SectionDesc")
                            strClrNo = gvSection.GetRowCellValue(I, "ColorNo").ToString
                            strTransType = gvSection.GetRowCellValue(I, "TransType")
                            strSecIndex = I
                        Else
                            strSecName = strSecName & "," & gvSection.GetRowCellValue(I, "SectionName")
                            strSecDesc = strSecDesc & "," & gvSection.GetRowCellValue(I, "SectionDesc")
                            strClrNo = strClrNo & "," & gvSection.GetRowCellValue(I, "ColorNo").ToString
                            strTransType = strTransType & "," & gvSection.GetRowCellValue(I, "TransType")
                            strSecIndex = strSecIndex & "," & I
                        End If
                    End If
                Next
            End If
            ' Sections removed in the dialog, held in the DeletedSec table, are appended with row
            ' index 0 and their own TransType.
            If dsSection.Tables.Contains("DeletedSec") Then
                If dsSection.Tables("DeletedSec").Rows.Count > 0 Then
                    For j = 0 To dsSection.Tables("DeletedSec").Rows.Count - 1
                        If strSectionIds = "" Then
                            strSectionIds = IIf(IsDBNull(dsSection.Tables("DeletedSec").Rows(j)("SectionID")), "0", dsSection.Tables("DeletedSec").Rows(j)("SectionID"))
                        Else
                            strSectionIds = strSectionIds & "," & IIf(IsDBNull(dsSection.Tables("DeletedSec").Rows(j)("SectionID")), "0", dsSection.Tables("DeletedSec").Rows(j)("SectionID"))
                        End If

                        If strSecName = "" Then
                            strSecName = dsSection.Tables("DeletedSec").Rows(j)("SectionName")
                            strSecDesc = dsSection.Tables("DeletedSec").Rows(j)("SectionDesc")
                            strClrNo = dsSection.Tables("DeletedSec").Rows(j)("ColorNo").ToString
                            strTransType = dsSection.Tables("DeletedSec").Rows(j)("TransType")
                            strSecIndex = 0
                        Else
                            strSecName = strSecName & "," & dsSection.Tables("DeletedSec").Rows(j)("SectionName")
                            strSecDesc = strSecDesc & "," & dsSection.Tables("DeletedSec").Rows(j)("SectionDesc")
                            strClrNo = strClrNo & "," & dsSection.Tables("DeletedSec").Rows(j)("ColorNo").ToString
                            strTransType = strTransType & "," & dsSection.Tables("DeletedSec").Rows(j)("TransType")
                            strSecIndex = strSecIndex & "," & 0
                        End If
                    Next
                End If
            End If
            ' A non-empty name list gates all six values, each given a trailing comma; otherwise
            ' all six are null.
            If strSecName <> "" Then
                arrValue.Add(strSectionIds & ",")
                arrValue.Add(strSecName & ",")
                arrValue.Add(strSecDesc & ",")
                arrValue.Add(strClrNo & ",")
                arrValue.Add(strTransType & ",")
                arrValue.Add(strSecIndex & ",")
            Else
                arrValue.Add(DBNull.Value)
                arrValue.Add(DBNull.Value)
                arrValue.Add(DBNull.Value)
                arrValue.Add(DBNull.Value)
                arrValue.Add(DBNull.Value)
                arrValue.Add(DBNull.Value)
            End If
            ' SECTYPE is always the selected index of RdoSectype, which is -1 when nothing is
            ' selected.
            arrValue.Add(RdoSectype.SelectedIndex)
            arrParam.Add("SECVALUEID")
            ' The section lookup value "m" in multiple mode is sent as null. In single mode
            ' Nothing becomes null; IIf evaluates both branches before choosing.
            If IsMultiple = True Then

                If lkupSection.EditValue = "m" Then
                    arrValue.Add(DBNull.Value)
                Else
                    arrValue.Add(lkupSection.EditValue)
                End If

            Else
                arrValue.Add(IIf(lkupSection.EditValue = Nothing, DBNull.Value, lkupSection.EditValue))
            End If
            arrParam.Add("AUDITINHERIT")
            arrValue.Add(chkSubsettingsAudit.Checked)

            arrParam.Add("EMAILALERTID")
            ' The alert ID is sent only when the subsettings box differs from its Tag and
            ' txtEmailAlertName.Tag holds a non-empty ID; otherwise it is null.
            If chkSubsettingsEmail.Checked = chkSubsettingsEmail.Tag Then
                arrValue.Add(DBNull.Value)
            Else

                If IsNothing(txtEmailAlertName.Tag) = False Then
                    If txtEmailAlertName.Tag <> "" Then

                        arrValue.Add(txtEmailAlertName.Tag)

                    Else
                        arrValue.Add(DBNull.Value)
                    End If
                Else
                    arrValue.Add(DBNull.Value)
                End If
            End If
            blnLocal = True

            WaitDialogFrm("Applying changes...", Nothing)
            objDB.storeProcedureNonQuery("UPDATE_FOLDER_FILE_DRAWER", arrParam, arrValue)
            If blnLocal Then
                WaitDialogFormClose(False)
                blnLocal = False
            End If
            arrParam.Clear()
            arrValue.Clear()

            ' Runs only in a transaction this method owns. For a single file, the extension of the
            ' name held in txtName.Tag is compared with the edited name.
            If blnTran = True Then

                If IsMultiple = False Then

                    If Me.strFileFolderID.Substring(0, 2) = "FL" Then
                        If System.IO.Path.GetExtension(txtName.Tag.Trim) <> System.IO.Path.GetExtension(txtName.Text.Trim) Then
                            ' If connected, a REN5 message with strPath(0) plus the old and new
                            ' extensions, each ended by ">", is sent. A failed reply rolls back
                            ' and exits with the dialog open. If the socket is not connected,
                            ' nothing is sent and the commit goes ahead.
                            If mySocket.IsSocketConnected(mySocket.clientsocket) Then
                                mySocket.SendMessage(mySocket.clientsocket, "REN5" & strPath(0) & System.IO.Path.GetExtension(txtName.Tag.Trim) & ">" & strPath(0) & System.IO.Path.GetExtension(txtName.Text.Trim) & ">")
                                If mySocket.RecevieMessage() = False Then
                                    objDB.RollbackTran()
                                    Exit Sub
                                End If
                                ' Storing the new name in Tag stops a later Apply from sending the
                                ' same rename again.
                                txtName.Tag = txtName.Text.Trim
                            End If
                        End If
                    End If
                End If

                ' Commit comes first, then the refresh: UpdateInfo for one item. Several items go
                ' through EditHashTable on the parent path and FillTabPage.
                objDB.CommitTran()
                If IsMultiple = False Then

                    UpdateInfo()

                Else
                    ' A 10-character Path is used as-is; anything else is reduced to its
                    ' directory. For example, "D:\Cab\Fld" is kept, and "D:\Cab\Fld\Sub" becomes
                    ' "D:\Cab\Fld".
                    If drObj("Path").ToString.Length = 10 Then
                        strParentFolderPath = drObj("Path").ToString
                    Else
                        strParentFolderPath = System.IO.Path.GetDirectoryName(drObj("Path").ToString)
                    End If

                    EditHashTable(strParentFolderPath, True)
                    objMain.FillTabPage()
                End If
            End If

            ' Emptying the deleted-section rows keeps a later Apply from sending those deletions
            ' again.
            If dsSection.Tables.Contains("DeletedSec") Then
                dsSection.Tables("DeletedSec").Rows.Clear()
            End If

            ' Clearing every change flag means the next Apply or OK starts with no tab marked as
            ' changed.
            blnGeneral = False
            blnProfile = False
            blnProperty = False
            blnSecurity = False
            blnAudittrail = False
            blnColoumnChoser = False
            blnEmailAlertSettingCheck = False
            blnSectionChange = False
            blnSecRadioChange = False
            blnAssgineSecChange = False
            ' Only a sender whose Text is "&Apply" keeps the form open; the OK button closes it.
            ' Text is read late-bound from the Object sender.
            If sender.text <> "&Apply" Then

                Me.Close()
                Exit Sub
            End If

            ' After Apply, alert settings and the section table are reloaded. Apply is disabled,
            ' so a following OK simply closes the form.
            SetEmailAlertSettings()
            blnEmailAlertSettingCheck = False
            CreateSectionTable()
            CmdApply.Enabled = False
            Me.Activate()
        Catch ex As Exception
            ' Rolls back only a transaction this method started that is still open.
            If blnTran = True And objDB.blnTran Then
                objDB.RollbackTran()
            End If
            ' A violation of the alert-name unique constraint is detected by its name in the
            ' exception text and reported as a duplicate alert name; other errors are logged and
            ' shown only when show_error is set.
            If ex.ToString.ToUpper.Contains("UNIQUE_EMAILALERTFREQUENCY_EMAILALERTNAME") Then
                XtraMessageBox.Show(Me, "Alert Name " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtEmailAlertName.Focus()
                Exit Sub
            End If
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Closes the wait dialog if the stored procedure threw while it was open.
            If blnLocal Then
                WaitDialogFormClose(False)
            End If
        End Try
    End Sub

End Class
End Namespace
