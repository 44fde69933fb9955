' Creates either a new cabinet or a new folder under StrParentId, depending on blnFolder, and
' fills in its profile, security, audit and column settings. Load sizes the form and fills the
' icon list. cmdSave_Click then runs CheckData and the five Save functions in a fixed order inside
' one transaction. SaveGeneral must run first because it sets strMaxID, strFDMax and fileFolderid,
' which the later steps read. Any failing step sets the shared blnRollback flag, and that flag
' decides between rollback and commit.
Imports System.IO
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub frmNewCabinetFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The full designed height is captured before any shrinking, so cmdAdvance_Click can
            ' always restore it by comparing against this value.
            strFrmHeight = Me.Height
            LoadApplicationIcon(Me)
            ' Image 1 marks the collapsed state and image 0 the expanded state, matching the
            ' choice made in cmdAdvance_Click.
            cmdAdvance.Image = CType(ImageCollection(1), Image)

            If blnFolder Then
                ' In folder mode the tab area is hidden only when expandNewCab is False, by
                ' shrinking the form by the tab control's height plus 5 pixels.
                If expandNewCab = False Then
                    Me.Height = Me.Height - tabbctrlNew.Height - 5
                End If

                SetAuditSettings()
                grpColoumnSetting.Enabled = True
            Else
                lblFolProf.Text = "Cabinet Profiles"
                ' In cabinet mode the form is shrunk and then cmdAdvance_Click is called directly.
                ' It sees Height below strFrmHeight and restores it, so the form opens at full
                ' height with image 0. For example, 500 becomes 500 - 200 - 5 = 295, and then is
                ' set back to 500.
                Me.Height = Me.Height - tabbctrlNew.Height - 5
                grpColoumnSetting.Enabled = False
                cmdAdvance_Click(Nothing, Nothing)
            End If
            ' The first right in clboxRight starts unchecked on every load, whatever the designer
            ' state is.
            clboxRight.Items(0).CheckState = CheckState.Unchecked

            LoadProfile()
            LoadIcon()
            SetColoumnChoser()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Index 1 is the setting that SaveFieldSetting checks to decide how column-chooser rows are
    ''' written.
    ''' </summary>
    Private Sub SetColoumnChoser()
        Try
            grpColoumnSetting.SelectedIndex = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads every icon blob from drawericon. Each non-null blob is decoded into an Image and added
    ''' to imgDIcon, which backs the icon combo's small images.
    ''' </summary>
    Private Sub LoadIcon()
        Dim dsIcon As New DataSet
        Dim IconStr As MemoryStream
        Dim i As Int16
        Dim iconbyte As Byte()
        Try
            dsIcon = objDB.cmdDataset("select icon from drawericon")
            cmbIcon.Properties.SmallImages = imgDIcon

            For i = 0 To dsIcon.Tables(0).Rows.Count - 1
                If Not IsDBNull(dsIcon.Tables(0).Rows(i).Item("icon")) Then
                    iconbyte = dsIcon.Tables(0).Rows(i).Item("icon")
                    ' The MemoryStream is kept open because Image.FromStream needs its source
                    ' stream to stay alive for as long as the image is used.
                    IconStr = New MemoryStream(iconbyte)
                    imgDIcon.Images.Add(Image.FromStream(IconStr))
                    ' Each item is built from the row index i. Rows with a null icon are skipped
                    ' and get no item.
                    cmbIcon.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(CInt(i)))
                End If
            Next
            ' An empty icon table leaves the combo with no selection. SaveGeneral then sends -1 +
            ' 21 as ICONID.
            If cmbIcon.Properties.Items.Count > 0 Then cmbIcon.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds fourteen string columns (group, ids, user name, the nine rights and Tag) to the dtRight
    ''' table and puts that table in a fresh dsFileright.
    ''' </summary>
    Private Sub CreateTableSecurity()
        Try
            dsFileright = New DataSet
            Dim objColumn(14) As DataColumn
            objColumn(0) = New DataColumn("GroupId", Type.GetType("System.String"))
            objColumn(1) = New DataColumn("FId", Type.GetType("System.String"))
            objColumn(2) = New DataColumn("UserId", Type.GetType("System.String"))
            objColumn(3) = New DataColumn("User", Type.GetType("System.String"))
            objColumn(4) = New DataColumn("List", Type.GetType("System.String"))
            objColumn(5) = New DataColumn("Read", Type.GetType("System.String"))
            objColumn(6) = New DataColumn("New Version", Type.GetType("System.String"))
            objColumn(7) = New DataColumn("Overwrite", Type.GetType("System.String"))
            objColumn(8) = New DataColumn("Delete", Type.GetType("System.String"))
            objColumn(9) = New DataColumn("Change Profile", Type.GetType("System.String"))
            objColumn(10) = New DataColumn("Undo Checkout", Type.GetType("System.String"))
            objColumn(11) = New DataColumn("Change Security", Type.GetType("System.String"))
            objColumn(12) = New DataColumn("Change Owner", Type.GetType("System.String"))
            objColumn(13) = New DataColumn("Tag", Type.GetType("System.String"))
            dtRight.Columns.AddRange(objColumn)
            dsFileright.Tables.Add(dtRight)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            dsFileright.Dispose()
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' blnTransactionBegun is True only when this handler opened the transaction. When an outer
        ' transaction is already running, commit and rollback are left to that caller.
        Dim blnTransactionBegun As Boolean
        ' blnRollback is shared with the Save functions, which set it on failure. It is cleared
        ' here so an earlier attempt cannot force a rollback.
        blnRollback = False
        Try
            ' Validation failures leave before any transaction is started.
            If CheckData() = False Then Exit Sub
            If objDB.blnTran = False Then
                objDB.BeginTran()
                blnTransactionBegun = True
            End If
            ' AndAlso stops at the first step that returns False, so later steps never run on a
            ' missing or half-written record. The form closes only when all five steps succeed.
            If SaveGeneral() = True AndAlso SaveProfile() = True Then
                If SaveSecurity() = True AndAlso SaveAudittrail() = True AndAlso SaveFieldSetting() = True Then
                    Me.Close()
                End If
            End If
            ' The transaction is finished even after Me.Close, because the rest of this handler
            ' still runs once Close returns.
            If blnTransactionBegun Then
                If blnRollback = True Then
                    objDB.RollbackTran()
                Else
                    objDB.CommitTran()
                End If
            End If
            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
            ' After a commit, the refreshed tree is searched among the focused node's children for
            ' the node whose Tag equals the new strMaxID, and that node is focused.
            If blnTransactionBegun = True AndAlso blnRollback = False Then
                For Each NewNode As DevExpress.XtraTreeList.Nodes.TreeListNode In objMain.trvExplorer.FocusedNode.Nodes
                    If NewNode.Tag = strMaxID Then
                        objMain.trvExplorer.SetFocusedNode(NewNode)
                        Exit For
                    End If
                Next
            End If
            EditHashTable("DV", True)   'hash table---
            If objMain.strModule <> "Search" Then objMain.FillTabPage()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            ' On an unexpected exception only a transaction opened by this handler is rolled back.
            If blnTransactionBegun Then
                objDB.RollbackTran()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Writes the column-chooser rows through UPDATECOLOUMNCHOSER, and only when blnCCSet is True.
    ''' The parameter names and values are paired by position. ORDID is the 1-based grid row, so a
    ''' grid of 3 rows writes orders 1, 2 and 3.
    ''' </summary>
    Private Function SaveFieldSetting() As Boolean
        Try
            If grpColoumnSetting.SelectedIndex = 1 And blnCCSet = True Then
                ' With setting 1 and an empty grid, a single row is written instead, using the
                ' fixed PID "DC0009" and order 1.
                If gvAssgProp.RowCount > 0 Then
                    For i As Integer = 0 To gvAssgProp.RowCount - 1
                        arrParam = New ArrayList
                        arrParam.Add("APPSUBFOLDER")
                        arrParam.Add("FLDID")
                        arrParam.Add("PID")
                        arrParam.Add("ORDID")
                        arrParam.Add("OWNERID")
                        arrValue = New ArrayList
                        arrValue.Add(0)

                        ' A cabinet's strMaxID begins with "DR", so its columns are stored against
                        ' strFDMax, the folder id created alongside the cabinet. A folder uses its
                        ' own strMaxID.
                        If strMaxID.StartsWith("DR") Then
                            arrValue.Add(strFDMax)
                        Else
                            arrValue.Add(strMaxID)
                        End If

                        arrValue.Add(gvAssgProp.GetRowCellValue(i, gvAssgProp.Columns(0)))
                        arrValue.Add(i + 1)
                        arrValue.Add(strUserId)
                        objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)
                    Next
                Else
                    arrParam = New ArrayList
                    arrParam.Add("APPSUBFOLDER")
                    arrParam.Add("FLDID")
                    arrParam.Add("PID")
                    arrParam.Add("ORDID")
                    arrParam.Add("OWNERID")
                    arrValue = New ArrayList
                    arrValue.Add(0)

                    If strMaxID.StartsWith("DR") Then
                        arrValue.Add(strFDMax)
                    Else
                        arrValue.Add(strMaxID)
                    End If

                    arrValue.Add("DC0009")
                    arrValue.Add(1)
                    arrValue.Add(strUserId)
                    objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)

                End If
            ElseIf blnCCSet = True Then
                ' Any other setting writes one row per grid row in the same way, and nothing when
                ' the grid is empty.
                For i As Integer = 0 To gvAssgProp.RowCount - 1
                    arrParam = New ArrayList
                    arrParam.Add("APPSUBFOLDER")
                    arrParam.Add("FLDID")
                    arrParam.Add("PID")
                    arrParam.Add("ORDID")
                    arrParam.Add("OWNERID")
                    arrValue = New ArrayList
                    arrValue.Add(0)

                    If strMaxID.StartsWith("DR") Then
                        arrValue.Add(strFDMax)
                    Else
                        arrValue.Add(strMaxID)
                    End If

                    arrValue.Add(gvAssgProp.GetRowCellValue(i, gvAssgProp.Columns(0)))
                    arrValue.Add(i + 1)
                    arrValue.Add(strUserId)
                    objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)
                Next

            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
            ' Raising blnRollback makes cmdSave_Click roll back everything written so far in this
            ' transaction.
            blnRollback = True
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the name is non-empty, free of the characters \ / : * ? " &lt; &gt;
    ''' |, and short enough. Every other path, including an exception, returns the Boolean default
    ''' False.
    ''' </summary>
    Private Function CheckData() As Boolean
        Dim arr() As String
        Try
            If txtName.Text.Trim = "" Then
                txtName.Focus()
                If blnFolder = True Then
                    ' An empty name gets message A21 for a folder or A20 for a cabinet.
                    XtraMessageBox.Show(Me, Message("A21"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    XtraMessageBox.Show(Me, Message("A20"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return False
            ElseIf Checkstring(txtName.Text.Trim(), "/\:*?""<>|") = True Then
                XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Exit Function returns False here without moving focus.
                Exit Function
            End If
            If StrParentId <> "" Then
                ' Element 1 of the parent path, split on ">", joined with "\" and the new name
                ' must not exceed 250 characters. For example, 240 characters plus "\" plus a
                ' 10-character name gives 251, which is rejected.
                arr = GetPath(StrParentId, "N").Split(">")
                If (arr(1).ToString & "\" & txtName.Text).Length > 250 Then
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Validates the name again, checks that it is unique, generates the new ids, and inserts the
    ''' cabinet or folder. A trailing dot is silently trimmed, so "Reports.." is saved as "Reports".
    ''' </summary>
    Private Function SaveGeneral() As Boolean
        Dim HTSetting, HTfldr As New ArrayList
        Try
            If Checkstring(txtName.Text.Trim, "\/:*?<>|""") = True Then
                XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Return False
            ElseIf txtName.Text.Trim = "" Or txtName.Text.Trim.StartsWith(".") Then
                If txtName.Text.Trim.StartsWith(".") Then
                    XtraMessageBox.Show(Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Return False
            ElseIf txtName.Text.Trim.EndsWith(".") Then
                txtName.Text = Trim(txtName.Text.TrimEnd("."))
            End If

            If blnFolder = False Then
                ' Cabinet names must be unique across all drawers, compared in upper case with
                ' single quotes doubled. Any scalar other than "-1" counts as an existing match.
                If objDB.cmdExecuteScalar("select drawername from drawer where Upper(drawername) = '" & Replace(UCase(Trim(txtName.Text)), "'", "''") & "'", False) <> "-1" Then
                    XtraMessageBox.Show(Me, Message("A22") & " '" & Trim(txtName.Text) & "' " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    blnRollback = True
                    Return False
                Else
                    ' A cabinet gets two ids: strMaxID with prefix "DR" for the drawer, and
                    ' strFDMax with prefix "FD" for its folder. fileFolderid takes the folder id
                    ' so that security and audit rows attach to it.
                    strMaxID = GetMaxNo("DRAWERID", "DRAWER", "DR", 10)
                    strFDMax = GetMaxNo("FOLDERID", "FOLDERSTRUCTURE", "FD", 10)
                    fileFolderid = strFDMax
                    lblFolProf.Text = "Cabinet Profile"
                End If
            Else
                ' Folder names only need to be unique among undeleted siblings that share the same
                ' FOLDERHEADER.
                If objDB.cmdExecuteScalar("select FOLDERNAME from FOLDERSTRUCTURE where Upper(FOLDERNAME) = '" & Replace(UCase(Trim(txtName.Text)), "'", "''") & "' and FOLDERHEADER='" & Replace(StrParentId.Trim, "'", "''") & "' and FOLDERDELETEFLAG <> 'Y'", False) <> "-1" Then
                    XtraMessageBox.Show(Me, Message("A23") & " '" & Trim(txtName.Text) & "' " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    blnRollback = True
                    Return False
                Else
                    ' For a folder, strMaxID and fileFolderid hold the same new id.
                    strMaxID = GetMaxNo("FOLDERID", "FOLDERSTRUCTURE", "FD", 10)
                    fileFolderid = strMaxID
                End If
            End If
            If blnFolder = False Then
                HTSetting.Add("INTID")
                HTfldr.Add("1")
                HTSetting.Add("UID")
                HTfldr.Add(strUserId)
                HTSetting.Add("CID")
                HTfldr.Add(strMaxID.Trim)
                HTSetting.Add("CNAME")
                HTfldr.Add(txtName.Text.Trim)
                HTSetting.Add("CDESC")
                HTfldr.Add(txtDesc.Text.Trim)
                HTSetting.Add("FMAX")
                HTfldr.Add(strFDMax)
                HTSetting.Add("ICONID")
                ' ICONID is the combo's selected index plus 21, so the first icon is sent as 21.
                HTfldr.Add(cmbIcon.SelectedIndex + 21)
                objDB.storeProcedureNonQuery("NEWDRAWER", HTSetting, HTfldr)
            Else
                HTSetting.Add("PRF")
                HTfldr.Add("1")
                HTSetting.Add("SEC")
                HTfldr.Add("1")
                HTSetting.Add("INTID")
                HTfldr.Add("1")
                HTSetting.Add("UID")
                HTfldr.Add(strUserId)
                HTSetting.Add("FID")
                HTfldr.Add(strMaxID.Trim)
                HTSetting.Add("FHEAD")
                HTfldr.Add(StrParentId)
                HTSetting.Add("FNAME")
                HTfldr.Add(txtName.Text.Trim)
                HTSetting.Add("FDELFLG")
                HTfldr.Add("0")
                HTSetting.Add("FDESC")
                HTfldr.Add(txtDesc.Text.Trim)
                objDB.storeProcedureNonQuery("NEWFOLDER", HTSetting, HTfldr)
            End If
            ' EditHashTable is called with the parent id for both kinds before UpdateModifyDate
            ' runs on the new id.
            EditHashTable(StrParentId, True)
            UpdateModifyDate(strMaxID.Trim)  'Update the ModifiedDate on Modified record
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            blnRollback = True
            Return False
        Finally
            HTSetting = Nothing
            HTfldr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Saves profile data under the same id that SaveGeneral put in fileFolderid: strFDMax for a
    ''' cabinet and strMaxID for a folder.
    ''' </summary>
    Private Function SaveProfile() As Boolean
        Try
            If blnFolder = False Then
                Save_ProfileData(strFDMax.Trim)
            Else
                Save_ProfileData(strMaxID.Trim)
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            blnRollback = True
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Grants the creating user a single UGRIGHT entry on fileFolderid. The value list is built in
    ''' the same order as the names FLAG, UID, FID, RIGHTFLAG, FLOWNER, DELETEFLAG, CUID and
    ''' USERFLAG.
    ''' </summary>
    Private Function SaveSecurity() As Boolean
        Dim HTAllUsers, HTValUsers As ArrayList
        Try
            HTAllUsers = New ArrayList
            HTValUsers = New ArrayList
            HTAllUsers.Clear()
            HTValUsers.Clear()
            HTAllUsers.Add("FLAG")
            HTAllUsers.Add("UID")
            HTAllUsers.Add("FID")
            HTAllUsers.Add("RIGHTFLAG")
            HTAllUsers.Add("FLOWNER")
            HTAllUsers.Add("DELETEFLAG")

            ' When fileFolderid starts with "FD", FLAG gets 3 and UID gets the current user,
            ' making eight values for the eight names. A fileFolderid shorter than two characters
            ' throws here and leads to a rollback.
            If fileFolderid.Substring(0, 2) = "FD" Then
                HTValUsers.Add(3)
                HTValUsers.Add(strUserId)
            End If
            HTValUsers.Add(fileFolderid)
            HTValUsers.Add("yyyyyyyyy")
            HTValUsers.Add(strUserId)
            HTValUsers.Add("4")
            HTAllUsers.Add("CUID")
            HTValUsers.Add(strUserId)
            HTAllUsers.Add("USERFLAG")
            HTValUsers.Add(strUserId)

            objDB.storeProcedureNonQuery("UGRIGHT", HTAllUsers, HTValUsers)

            HTAllUsers.Clear()
            HTValUsers.Clear()
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            blnRollback = True
            Return False
        Finally
            HTAllUsers = Nothing
            HTValUsers = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Writes one ADDAUDITTRAIL row from getAuditflags. The audit string is split on "-" and must
    ''' have at least 18 parts. A shorter string throws IndexOutOfRange, which is caught and sets
    ''' blnRollback.
    ''' </summary>
    Private Function SaveAudittrail() As Boolean
        Dim HTAudit, HTAuditVl As ArrayList
        Try
            Dim prName As String
            Dim audittraillevel As String = getAuditflags()
            HTAudit = New ArrayList
            HTAuditVl = New ArrayList
            Dim apptrail As String() = Split(audittraillevel, "-")

            prName = "ADDAUDITTRAIL"

            ' An "FD" id is stored as a folder (FILEFLAG 1, FILEID null) and an "FL" id as a file
            ' (FILEFLAG 0, FolderID null). Any other prefix sends neither set of parameters.
            If fileFolderid.Substring(0, 2) = "FD" Then

                HTAudit.Add("FILEFLAG")
                HTAuditVl.Add(1)
                HTAudit.Add("FILEID")
                HTAuditVl.Add(System.DBNull.Value)
                HTAudit.Add("FolderID")
                HTAuditVl.Add(fileFolderid)


            ElseIf fileFolderid.Substring(0, 2) = "FL" Then
                HTAudit.Add("FILEFLAG")
                HTAuditVl.Add(0)
                HTAudit.Add("FILEID")
                HTAuditVl.Add(fileFolderid)
                HTAudit.Add("FolderiD")
                HTAuditVl.Add(System.DBNull.Value)


            End If
            HTAudit.Add("USERID")
            HTAuditVl.Add(strUserId)
            HTAudit.Add("AVIEWED")
            ' Parts are mapped by position, not in sequence. For example, AVIEWED takes part 15,
            ' AADD part 0 and CHANGEAUDIT part 17, so the order of parts in getAuditflags must
            ' stay fixed.
            HTAuditVl.Add(apptrail(15))
            HTAudit.Add("AADD")
            HTAuditVl.Add(apptrail(0))
            HTAudit.Add("ARENAME")
            HTAuditVl.Add(apptrail(9))
            HTAudit.Add("ADELETE")
            HTAuditVl.Add(apptrail(6))
            HTAudit.Add("PERMANENTDEL")
            HTAuditVl.Add(apptrail(7))
            HTAudit.Add("ACOPY")
            HTAuditVl.Add(apptrail(4))

            HTAudit.Add("AMOVE")
            HTAuditVl.Add(apptrail(5))
            HTAudit.Add("VERSIONCHANGED")
            HTAuditVl.Add(apptrail(14))
            HTAudit.Add("ASCANNED")
            HTAuditVl.Add(apptrail(12))
            HTAudit.Add("AROUTED")
            HTAuditVl.Add(apptrail(11))
            HTAudit.Add("CHECKEDIN")
            HTAuditVl.Add(apptrail(2))
            HTAudit.Add("CHECKEDOUT")
            HTAuditVl.Add(apptrail(3))
            HTAudit.Add("ARESTORED")
            HTAuditVl.Add(apptrail(10))
            HTAudit.Add("PROFILECHANGED")
            HTAuditVl.Add(apptrail(8))
            HTAudit.Add("CHANGEDOWNER")
            HTAuditVl.Add(apptrail(1))
            HTAudit.Add("CHANGEDSECURITY")
            HTAuditVl.Add(apptrail(13))
            HTAudit.Add("SUBSETTINGS")
            HTAuditVl.Add(apptrail(16))
            HTAudit.Add("CHANGEAUDIT")
            HTAuditVl.Add(apptrail(17))

            objDB.storeProcedureNonQuery(prName, HTAudit, HTAuditVl)
            HTAudit.Clear()
            HTAudit = Nothing
            HTAuditVl.Clear()
            HTAuditVl = Nothing

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
            blnRollback = True
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Toggles the form between full height and full height minus the tab control plus 5 pixels. In
    ''' folder mode it also flips expandNewCab, which Load reads to choose the starting size.
    ''' </summary>
    Private Sub cmdAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdvance.Click
        Try
            If blnFolder Then
                expandNewCab = Not expandNewCab
            End If
            ' Any height below strFrmHeight counts as collapsed, so this click expands the form
            ' and shows image 0. Otherwise the form collapses and shows image 1.
            If Me.Height < strFrmHeight Then
                Me.Height = strFrmHeight
                cmdAdvance.Image = CType(ImageCollection(0), Image)
            Else
                Me.Height = Me.Height - tabbctrlNew.Height - 5
                cmdAdvance.Image = CType(ImageCollection(1), Image)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
