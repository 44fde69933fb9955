' Loads a folder template's profile, property, security and audit settings into the form's
' controls for the node focused in trvFolder, and rebuilds the template's column-chooser rows in
' CustomiseTable. Each loader first reads an inheritance flag on the focused node, then looks up
' rows for the node's FolTemplateID in the dsFolderTemplate tables. A row that points at a named
' template shows that template read-only; otherwise the folder's own values are loaded into
' editable controls. Profile, security and audit share one option scheme: index 0 inherits, 1
' holds own settings and 2 links a template, whose id is kept in the matching delete picture box's
' Tag and whose name comes from TEMPLATEMASTER. The loaders log errors and show them only when
' show_error is set, while the save routine logs and rethrows.
Imports GalbeRio
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraEditors.Repository
Imports System.Text

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits XtraForm

#Region "Coloumn Chooser"
    ''' <summary>
    ''' Replaces the CustomiseTable rows for the template in strFolderID. Every existing row for it
    ''' is deleted first. New rows are added only when the template exists in FolderTemplate,
    ''' ChkPropertyDisplay is checked and the template's FilePath is empty. In any other case the
    ''' template is left with no column-chooser rows at all.
    ''' </summary>
    Private Sub SaveColoumnChooser()
        Try
            Dim drFind As DataRow() = dsFolderTemplate.Tables("CustomiseTable").Select("FolTemplateID ='" & strFolderID.ToString & "'")
            If drFind.Count > 0 Then
                ' drFind is a fixed array returned by Select, so deleting through it does not
                ' disturb the entries still to visit. Delete drops rows that were only added and
                ' marks the others as deleted for the next update.
                For i As Integer = drFind.Count - 1 To 0 Step -1
                    drFind(i).Delete()
                Next
            End If
            Dim drFolderFind As DataRow() = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & strFolderID.ToString & "'")
            If drFolderFind.Length <> 0 Then
                If ChkPropertyDisplay.Checked = True And drFolderFind(0)("FilePath") = "" Then


                    If gvAssgProp.RowCount > 0 Then
                        ' Adds one row per property in the assigned-property grid, in grid order:
                        ' column 0 is the template id, 1 the propertyid, 2 a one-based position, 3
                        ' the user id and 4 the File Attributes value. With three grid rows the
                        ' positions are 1, 2 and 3.
                        For i As Integer = 0 To gvAssgProp.RowCount - 1
                            Dim dr As DataRow = dsFolderTemplate.Tables("CustomiseTable").NewRow
                            dr(0) = strFolderID
                            dr(1) = gvAssgProp.GetRowCellValue(i, "propertyid")
                            dr(2) = i + 1
                            dr(3) = strUserId
                            dr(4) = gvAssgProp.GetRowCellValue(i, "File Attributes")

                            dsFolderTemplate.Tables("CustomiseTable").Rows.Add(dr)
                        Next
                    Else
                        ' With no assigned properties, a single placeholder row is stored with
                        ' property id DC0000, position 1 and empty attributes, so the template
                        ' still keeps a column-chooser entry.
                        Dim dr As DataRow = dsFolderTemplate.Tables("CustomiseTable").NewRow
                        dr(0) = strFolderID
                        dr(1) = "DC0000"
                        dr(2) = 1
                        dr(3) = strUserId
                        dr(4) = ""

                        dsFolderTemplate.Tables("CustomiseTable").Rows.Add(dr)

                    End If
                End If

            End If
        Catch ex As Exception
            ' The error is logged here and passed on to the caller rather than shown in a message
            ' box.
            WriteLog(ex.ToString())
            Throw ex
        End Try
    End Sub

#End Region

#Region "Node Focus Functions"
    ''' <summary>
    ''' Refreshes each settings section for trvFolder's focused node in a fixed order: profile,
    ''' property, security, audit, then column chooser. The four loaders in this file catch their
    ''' own errors, so a failure in one of them does not stop the later sections from loading.
    ''' </summary>
    Private Sub setFocusNodeData()
        Try
            ''''' Set Data For Profile
            SetProfileData()

            ''''' Set Data For Property
            SetPropertyData()

            ''''' Set Data For Security
            SetSecurityData()

            ''''' Set Data For Audit
            SetAduitData()

            '''''' Set Data For Column Chooser
            SetColoumnChooser()

        Catch ex As Exception
            WriteLog(ex.ToString())

            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetProfileData()
        Try
            ' ApplyParentProfile set: selects option 0 (inherit), hides the template name and
            ' picture, clears the stored template id and locks the profile grid.
            If trvFolder.FocusedNode("ApplyParentProfile") = True Then
                Me.rdoProfileOption.SelectedIndex = 0
                Me.rdoProfileOption.Visible = True
                Me.pbxDeletePT.Visible = False
                Me.lblPTTitle.Visible = False
                Me.pbxDeletePT.Visible = False
                Me.pbxDeletePT.Tag = Nothing
                Me.gdProfile.Enabled = False

            Else
                ' Fetches all ProfileTemplate rows for this template, but only the first row's
                ' PROFTEMPID decides whether a linked template applies.
                Dim drFind As DataRow() = dsFolderTemplate.Tables("ProfileTemplate").Select("FolTemplateID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
                If drFind.Count > 0 Then
                    If Not IsDBNull(drFind(0)("PROFTEMPID")) Then
                        Me.rdoProfileOption.Visible = False
                        Me.gdProfile.Enabled = False
                        Me.pbxDeletePT.Tag = drFind(0)("PROFTEMPID")
                        ' The template name is read into the picture box's text. A result of "-1"
                        ' jumps to NewLine, so the folder is then shown with its own profile list,
                        ' as if no template were linked.
                        pbxDeletePT.Text = objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & drFind(0)("PROFTEMPID").ToString.Replace("'", "''") & "'", False)
                        If pbxDeletePT.Text = "-1" Then
                            GoTo NewLine

                        End If
                        Me.lblPTTitle.Visible = True
                        Me.pbxDeletePT.Visible = True
                        Me.pbxDeletePT.Visible = True
                        ' blnShowLookUp is false only while SelectedIndex becomes 2, so any code
                        ' that reads the flag during that change sees it off. It is restored
                        ' immediately after.
                        blnShowLookUp = False
                        Me.rdoProfileOption.SelectedIndex = 2
                        blnShowLookUp = True
                        ' ProfileData receives True and the template id. The method then exits
                        ' before the per-folder Add and Default flags below are touched.
                        ProfileData(True, Me.pbxDeletePT.Tag)
                        Exit Sub
                    End If
' Reached when the first row has no template id, or when the template name lookup returned "-1".
NewLine:
                    Me.rdoProfileOption.SelectedIndex = 1
                    Me.gdProfile.Enabled = True
                    Me.rdoProfileOption.Visible = True
                    Me.pbxDeletePT.Visible = False
                    Me.lblPTTitle.Visible = False
                    Me.pbxDeletePT.Tag = Nothing
                    ' Uses the same filter as above, so this yields the same rows again.
                    drFind = dsFolderTemplate.Tables("ProfileTemplate").Select("FolTemplateID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
                    If drFind.Count > 0 Then
                        ' Clears every profile's Add and Default flags first, so profiles not
                        ' listed for this template end up unchecked. AcceptChanges keeps these
                        ' edits from showing as pending changes in dtProfile.
                        For i As Integer = 0 To dtProfile.Rows.Count - 1
                            dtProfile.Rows(i)("Add") = 0
                            dtProfile.Rows(i)("Default") = 0
                        Next
                        dtProfile.AcceptChanges()
                    End If
                    ' Marks every listed profile as added and copies its default flag. For rows P1
                    ' (default) and P2 against profiles P1, P2 and P3, Add becomes 1, 1, 0 and
                    ' Default becomes 1, 0, 0.
                    For cnt As Integer = 0 To drFind.Count - 1
                        For cntProfiles As Integer = 0 To dtProfile.Rows.Count - 1
                            If drFind(cnt)("PROFILEID") = dtProfile.Rows(cntProfiles)("ProfileID") Then
                                dtProfile.Rows(cntProfiles)("Add") = 1
                                If drFind(cnt)("DEFAULTPROFILE") = True Then
                                    dtProfile.Rows(cntProfiles)("Default") = 1
                                Else
                                    dtProfile.Rows(cntProfiles)("Default") = 0
                                End If
                                dtProfile.AcceptChanges()
                            End If
                        Next
                    Next
                Else
                    ' No rows for this template: the inherit option is selected and ProfileData
                    ' gets False with no id. The label and picture-box visibility are left as they
                    ' were.
                    Me.rdoProfileOption.SelectedIndex = 0
                    ProfileData(False, Nothing)
                    Me.gdProfile.Enabled = False
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())

            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub SetPropertyData()
        Try
            Dim drFind As DataRow() = dsFolderTemplate.Tables("PropertyTable").Select("FolderFileID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
            If drFind.Count > 0 Then
                ' The first matching row's PROFILEID becomes the lookup's value and also keys the
                ' rows copied below.
                lkupProfile.EditValue = drFind(0)("PROFILEID").ToString()
                dsFolderTemplate.Tables("PropertyTable").AcceptChanges()

                ' The copy keeps rows whose FolderFileID equals that profile id, not the folder id
                ' used above. If no rows match, CopyToDataTable throws InvalidOperationException,
                ' the handler logs it, and assigndataset is not called.
                Dim dtcopy As DataTable = (From dtRow In dsFolderTemplate.Tables("PropertyTable") _
                         Where dtRow.Field(Of String)("FolderFileID") = drFind(0)("PROFILEID").ToString _
                         Select dtRow).CopyToDataTable


                ProfileProperties1.assigndataset(dtProfile, dtcopy, True, drFind(0)("PROFILEID").ToString)

            Else
                ' No property rows for this folder: the profile lookup is refilled, and the
                ' properties control gets dtProfile with no property rows, False and an empty
                ' profile id.
                FillProfileLookup()
                ProfileProperties1.assigndataset(dtProfile, Nothing, False, "")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetSecurityData()
        Try
            ' ApplyParentSecurity set: selects inherit and hides the template display. The add,
            ' edit and remove buttons and the rights grid are disabled.
            If trvFolder.FocusedNode("ApplyParentSecurity") = True Then

                ' Inherit Parent Settings 
                Me.rdoSecurityOption.SelectedIndex = 0
                Me.rdoSecurityOption.Visible = True
                Me.pbxDeleteST.Visible = False
                Me.lblSTTitle.Visible = False
                Me.pbxDeleteST.Visible = False
                Me.pbxDeleteST.Tag = Nothing

                cmdAdd.Enabled = False
                cmdRemove.Enabled = False
                gdRight.Enabled = False
                cmdEdit.Enabled = False


            Else

                Dim drFind As DataRow() = dsFolderTemplate.Tables("SecurityTable").Select("FolderFileID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
                If drFind.Count > 0 Then

                    ' Only the first SecurityTable row's SecurityID decides whether a linked
                    ' security template applies.
                    If Not IsDBNull(drFind(0)("SecurityID")) Then
                        Me.pbxDeleteST.Tag = drFind(0)("SecurityID")
                        ' The template name is read into the picture box's text. A result of "-1"
                        ' jumps to NewLine, so the folder's own rights are loaded instead.
                        Me.pbxDeleteST.Text = objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & drFind(0)("SecurityID").ToString.Replace("'", "''") & "'", False)
                        If pbxDeleteST.Text = "-1" Then
                            GoTo NewLine

                        Else
                            ' Uses the same blnShowLookUp pattern as the profile section. The
                            ' linked template's rights are then loaded by FillGridRight with its
                            ' id, and editing stays disabled.
                            blnShowLookUp = False
                            Me.rdoSecurityOption.SelectedIndex = 2
                            blnShowLookUp = True
                            Me.lblSTTitle.Visible = True
                            Me.pbxDeleteST.Visible = True
                            Me.pbxDeleteST.Visible = True
                            Me.rdoSecurityOption.Visible = False
                            Me.cmdEdit.Enabled = False
                            Me.cmdAdd.Enabled = False
                            Me.cmdRemove.Enabled = False
                            Me.gdRight.Enabled = False
                            FillGridRight(Me.pbxDeleteST.Tag)

                            Exit Sub
                        End If
                    End If
' Reached when the first row has no SecurityID, or when the name lookup returned "-1".
NewLine:
                    Me.rdoSecurityOption.SelectedIndex = 1
                    Me.cmdEdit.Enabled = True
                    Me.cmdAdd.Enabled = True
                    Me.cmdRemove.Enabled = True
                    gdRight.Enabled = True
                    Me.rdoSecurityOption.Visible = True
                    Me.pbxDeleteST.Tag = Nothing

                    ' FillGridRight is called with Nothing because Tag was just cleared. dtRight
                    ' is then emptied and rebuilt from this folder's own SecurityTable rows.
                    FillGridRight(Me.pbxDeleteST.Tag)
                    drFind = dsFolderTemplate.Tables("SecurityTable").Select("FolderFileID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
                    dtRight.Rows.Clear()

                    For i As Integer = 0 To drFind.Count - 1
                        Dim objRow As DataRow = dtRight.NewRow()
                        objRow(0) = drFind(i)("UserID")
                        ' Ids starting with UR are looked up as users, where only rows with
                        ' delFlag '1' match. Any other id is looked up as a group name.
                        If drFind(i)("UserID").ToString.StartsWith("UR") Then

                            objRow(1) = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & drFind(i)("UserID").ToString.Replace("'", "''") & "' and delFlag='1'", False)
                        Else

                            objRow(1) = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & drFind(i)("UserID").ToString.Replace("'", "''") & "'", False)
                        End If
                        ' Urights holds one character per right, and characters 0 to 11 go to
                        ' columns 2 to 13. For "110000000001", columns 2, 3 and 13 get "1" and the
                        ' rest get "0". A string shorter than 12 makes Substring throw; the
                        ' handler logs it, and the rows built so far stay in dtRight.
                        For j As Integer = 0 To 11
                            objRow(j + 2) = drFind(i)("Urights").ToString.Substring(j, 1)
                        Next

                        dtRight.Rows.Add(objRow)
                    Next
                    ' Binds the rights grid to the first table of dsFileright, then sorts
                    ' dtRight's default view by GUID and then User.
                    Me.gdRight.DataSource = dsFileright.Tables(0)

                    dtRight.DefaultView.Sort = "GUID,User"


                Else
                    ' Inherit Parent Settings. Rights not found in any template. 
                    Me.rdoSecurityOption.SelectedIndex = 0
                    ' No rights rows for this folder: this is handled like inheritance, with
                    ' editing disabled and dtRight left untouched.
                    Me.rdoSecurityOption.Visible = True
                    Me.pbxDeleteST.Visible = False
                    Me.lblSTTitle.Visible = False
                    Me.pbxDeleteST.Visible = False
                    Me.pbxDeleteST.Tag = Nothing

                    Me.cmdEdit.Enabled = False
                    Me.cmdAdd.Enabled = False
                    Me.cmdRemove.Enabled = False
                    gdRight.Enabled = False

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetAduitData()
        Try

            ' ApplyParentAudit set: selects inherit, hides the audit template display and locks
            ' the audit check boxes.
            If trvFolder.FocusedNode("ApplyParentAudit") = True Then
                ' Inherit Parent Settings 
                Me.rdoAuditOption.SelectedIndex = 0
                Me.rdoAuditOption.Visible = True
                Me.pbxDeleteAT.Visible = False
                Me.lblATTitle.Visible = False
                Me.pbxDeleteAT.Visible = False
                Me.pbxDeleteAT.Tag = Nothing

                Dim ctlControl As New Control
                ' Only controls placed directly in pnlAuditSetting whose exact type is CheckEdit
                ' or PanelControl are switched; derived types and nested controls are not matched.
                ' chkSubsettings is enabled afterwards, so it stays usable in this and every other
                ' branch.
                For Each ctlControl In Me.pnlAuditSetting.Controls
                    If ctlControl.GetType Is GetType(CheckEdit) Or ctlControl.GetType Is GetType(PanelControl) Then
                        ctlControl.Enabled = False
                    End If
                Next
                Me.chkSubsettings.Enabled = True
            Else
                Dim drRight As DataRow() = dsFolderTemplate.Tables("AuditTable").Select("FolderFileID ='" & trvFolder.FocusedNode("FolTemplateID").ToString & "'")
                If drRight.Count > 0 Then
                    ' Only the first AuditTable row's AUDITTEMPID decides whether a linked audit
                    ' template applies.
                    If Not IsDBNull(drRight(0)("AUDITTEMPID")) Then

                        Me.pbxDeleteAT.Tag = drRight(0)("AUDITTEMPID")
                        ' A template name of "-1" jumps to NewLine, so the folder's own AUDITFLG
                        ' string fills the check boxes instead.
                        pbxDeleteAT.Text = objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & drRight(0)("AUDITTEMPID").ToString.Replace("'", "''") & "'", False)
                        If pbxDeleteAT.Text = "-1" Then
                            GoTo NewLine
                        End If
                        blnShowLookUp = False
                        Me.rdoAuditOption.SelectedIndex = 2
                        blnShowLookUp = True
                        Me.rdoAuditOption.Visible = False
                        Me.lblATTitle.Visible = True
                        Me.pbxDeleteAT.Visible = True
                        Me.pbxDeleteAT.Visible = True
                        Dim ctlControl As New Control
                        For Each ctlControl In Me.pnlAuditSetting.Controls
                            If ctlControl.GetType Is GetType(CheckEdit) Or ctlControl.GetType Is GetType(PanelControl) Then
                                ctlControl.Enabled = False
                            End If
                        Next
                        Me.chkSubsettings.Enabled = True
                        ' The template's audit settings come from AuditTemplateData. Only the
                        ' sub-settings box is read from this folder's own AUDITFLG, using its
                        ' first character.
                        AuditTemplateData(Me.pbxDeleteAT.Tag)
                        ' ExitEvent is true only while chkSubsettings.Checked is assigned, so code
                        ' that checks the flag during that change sees it set. The other check
                        ' boxes are assigned with it false.
                        ExitEvent = True
                        Me.chkSubsettings.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(0, 1)))
                        ExitEvent = False

                        Exit Sub
                    End If
' Reached when the first row has no audit template id, or when the template name lookup returned
' "-1".
NewLine:
                    ExitEvent = True
                    Me.chkSubsettings.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(0, 1)))
                    ExitEvent = False

                    ' AUDITFLG characters 1 to 21 map in turn to the check boxes below. Each
                    ' character goes through Int32 and then Boolean, so "0" gives False and any
                    ' other digit gives True. A non-digit throws FormatException, and the string
                    ' needs at least 22 characters. For "101" followed by eighteen "0" and a final
                    ' "1", chkSubsettings, chkAdd and chkNotes are checked and the rest are
                    ' cleared.
                    Me.chkView.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(1, 1)))
                    Me.chkAdd.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(2, 1)))
                    Me.chkCopy.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(3, 1)))
                    Me.chkRoute.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(4, 1)))
                    Me.chkRename.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(5, 1)))
                    Me.chkMove.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(6, 1)))
                    Me.chkCheckedin.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(7, 1)))
                    Me.chkCheckedout.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(8, 1)))
                    Me.chkVersion.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(9, 1)))
                    Me.ChkAudit.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(10, 1)))
                    Me.chkProfile.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(11, 1)))
                    Me.chkSecurity.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(12, 1)))
                    Me.chkChangedOwner.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(13, 1)))
                    Me.chkMoved2Trash.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(14, 1)))
                    Me.chkRestore.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(15, 1)))
                    Me.chkPerDeleted.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(16, 1)))
                    Me.chkExport.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(17, 1)))
                    Me.chkScanned.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(18, 1)))
                    Me.chkOverWrite.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(19, 1)))
                    Me.chkPrint.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(20, 1)))
                    Me.chkNotes.Checked = System.Convert.ToBoolean(System.Convert.ToInt32(drRight(0)("AUDITFLG").ToString.Substring(21, 1)))
                    ' Own settings: selects option 1, hides the template display and enables the
                    ' panel's check boxes and panels for editing.
                    Me.rdoAuditOption.SelectedIndex = 1
                    Me.rdoAuditOption.Visible = True
                    Me.pbxDeleteAT.Visible = False
                    Me.lblATTitle.Visible = False
                    Me.pbxDeleteAT.Visible = False
                    Me.pbxDeleteAT.Tag = Nothing
                    Dim ctrl As New Control
                    For Each ctrl In Me.pnlAuditSetting.Controls
                        If ctrl.GetType Is GetType(CheckEdit) Or ctrl.GetType Is GetType(PanelControl) Then
                            ctrl.Enabled = True
                        End If
                    Next
                    Me.chkSubsettings.Enabled = True
                Else
                    ' Rights not found in any template. Assign all the rights unchecked. 
                    Me.chkAdd.Checked = False
                    Me.chkCopy.Checked = False
                    Me.chkMove.Checked = False
                    Me.chkSecurity.Checked = False
                    Me.chkChangedOwner.Checked = False
                    Me.chkView.Checked = False
                    Me.chkRename.Checked = False
                    Me.chkMoved2Trash.Checked = False
                    Me.chkRestore.Checked = False
                    Me.chkVersion.Checked = False
                    Me.chkScanned.Checked = False
                    Me.chkRoute.Checked = False
                    Me.chkCheckedout.Checked = False
                    Me.chkCheckedin.Checked = False
                    Me.chkProfile.Checked = False
                    Me.chkPerDeleted.Checked = False
                    Me.chkExport.Checked = False
                    Me.chkScanned.Checked = False
                    Me.chkOverWrite.Checked = False
                    Me.chkPrint.Checked = False
                    Me.chkNotes.Checked = False
                    Me.ChkAudit.Checked = False
                    Me.chkAll.Checked = False

                    Me.rdoAuditOption.SelectedIndex = 0
                    Me.rdoAuditOption.Visible = True
                    Me.pbxDeleteAT.Visible = False
                    Me.lblATTitle.Visible = False
                    Me.pbxDeleteAT.Visible = False
                    Me.pbxDeleteAT.Tag = Nothing
                    Dim ctl As New Control
                    For Each ctl In Me.pnlAuditSetting.Controls
                        If ctl.GetType Is GetType(CheckEdit) Or ctl.GetType Is GetType(PanelControl) Then
                            ctl.Enabled = False
                        End If
                    Next
                    Me.chkSubsettings.Enabled = True


                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

#End Region

End Class
End Namespace
