' Handles the right-click popup menu items on the main form's tab pages. These items check out,
' undo a checkout, check in and show properties for the focused item in the relation grid, delete
' a shortcut from the shortcuts grid, and make a version current. Each handler acts only when its
' expected tab page is selected and reads its input from the focused grid row. The
' checkout-related handlers pass a one-row DataTable (ID, Name, LinkTo, Path) to
' clsCheckInCheckout. On success they rewrite the row's CHECKOUTBY and ICON cells, so the grid
' shows the new state without a reload. Exceptions are logged with WriteLog and displayed only
' when show_error is set.
Imports DevExpress.XtraEditors
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Popup Menu Code for relation right click menu in the Control Bar Tab"

    ''' <summary>
    ''' Checks out the focused relation item. It takes options from the checkout dialog or from
    ''' saved settings, then updates the grid row if the checkout succeeds.
    ''' </summary>
    Private Sub popbtmCheckout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCheckout.ItemClick
        Dim objCheckInCheckOut As clsCheckInCheckout
        Dim frmCheckOutObj As New frmCheckOut
        Dim blnIsFolder As Boolean
        ' A single helper instance both receives the checkout options through SetCheckoutParameter
        ' and performs the Checkout, so the options must be set before Checkout is called.
        objCheckInCheckOut = New clsCheckInCheckout(False, "", "")
        blnIsFolder = False
        Try
            'Function used for Check out.
            If TabInfo.SelectedTabPage.Name.ToUpper = "TPRELATION" Then
                Dim FromFid As String
                FromFid = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                ' Folder IDs are recognised by the "FD" prefix of the ID's file-name part. For
                ' example, an ID ending in "FD7" counts as a folder, while "FL7" counts as a file.
                If System.IO.Path.GetFileName(FromFid).ToString.StartsWith("FD") Then
                    blnIsFolder = True 'Folder.
                Else
                    blnIsFolder = False 'Files
                End If

                ' This runs before the dialog is shown, so it tests the form's state just after
                ' construction and clears blnCheckoutScan before leaving.
                If frmCheckOutObj.blnClose Then
                    blnCheckoutScan = False
                    Exit Sub
                End If

                ' When the ShowCheckoutForm setting is False, the dialog is configured and shown.
                ' Otherwise the same options are taken from saved settings without any user
                ' interaction.
                If getXml("ShowCheckoutForm") = False Then
                    'Checkout setting form Show or not
                    If blnIsFolder = True Then
                        ' Folders use the subfolder option and disable every open-file control,
                        ' because no single file is opened.
                        frmCheckOutObj.blnFileCheckout = False
                        frmCheckOutObj.blnSubFld = getXml("SubFolderFileCheckout")
                        frmCheckOutObj.ChkSubFolders.Checked = frmCheckOutObj.blnSubFld
                        frmCheckOutObj.ChkSubFolders.Enabled = True
                        frmCheckOutObj.rbtnOpen.Enabled = False
                        frmCheckOutObj.chkOpenFile.Checked = False
                        frmCheckOutObj.chkOpenFile.Enabled = False
                        frmCheckOutObj.rbtnOpen.SelectedIndex = -1
                    Else
                        ' Files disable the subfolder option. The open radio group selects index 0
                        ' when DefaultApplication is "True" and index 1 otherwise.
                        frmCheckOutObj.blnFileCheckout = True
                        frmCheckOutObj.blnSubFld = False
                        frmCheckOutObj.ChkSubFolders.Checked = False
                        frmCheckOutObj.ChkSubFolders.Enabled = False
                        frmCheckOutObj.rbtnOpen.Enabled = True
                        If getXml("DefaultApplication") = "True" Then 'open in default application
                            frmCheckOutObj.rbtnOpen.SelectedIndex = 0
                        Else
                            frmCheckOutObj.rbtnOpen.SelectedIndex = 1
                        End If
                    End If

                    frmCheckOutObj.ShowDialog()
                    ' The options are read only after ShowDialog returns, so any choices the user
                    ' made in the dialog take effect.
                    objCheckInCheckOut.SetCheckoutParameter(frmCheckOutObj.blnOpenFile, frmCheckOutObj.blnSubFld, False)
                Else
                    If blnIsFolder = True Then
                        frmCheckOutObj.blnOpenFile = False
                        frmCheckOutObj.blnSubFld = getXml("SubFolderFileCheckout")
                    Else
                        ' In the silent path, whether and how to open the file comes from the
                        ' checkoutfileopen and DefaultApplication settings.
                        frmCheckOutObj.blnOpenFile = getXml("checkoutfileopen") 'checkout file needs to open after check out?

                        If frmCheckOutObj.blnOpenFile Then 'if blnOpenFile is true then check how file needs to open?
                            If getXml("DefaultApplication") = "True" Then 'open in default application
                                frmCheckOutObj.rbtnOpen.SelectedIndex = 0
                            Else
                                frmCheckOutObj.rbtnOpen.SelectedIndex = 1
                            End If
                        End If

                    End If
                    ' blnClose is forced to False here so that the cancel check below never aborts
                    ' the silent path.
                    frmCheckOutObj.blnClose = False
                    objCheckInCheckOut.SetCheckoutParameter(frmCheckOutObj.blnOpenFile, frmCheckOutObj.blnSubFld, False)
                End If

                ' Only the dialog path can reach this exit with blnClose True, which means the
                ' dialog's outcome decides whether checkout continues.
                If frmCheckOutObj.blnClose Then
                    Exit Sub
                End If

                ' The row uses the ID/Name/LinkTo/Path shape that Checkout and UndoCheckout take.
                ' The row is created but never added to the table.
                Dim dtrelation As New DataTable
                Dim drowRelation As DataRow
                dtrelation.Columns.Add("ID")
                dtrelation.Columns.Add("Name")
                dtrelation.Columns.Add("LinkTo")
                dtrelation.Columns.Add("Path")
                drowRelation = dtrelation.NewRow

                drowRelation("ID") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                drowRelation("Name") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("NAME"))
                drowRelation("LinkTo") = DBNull.Value
                drowRelation("Path") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "Path")

                ' There are three cases. If another user has the item checked out, message A137 is
                ' shown. If it is not checked out by the current user, a checkout is attempted. If
                ' it is already checked out by the current user, nothing happens.
                If IsCheckOut(FromFid) AndAlso Not IsCheckoutByMe(FromFid) Then
                    XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf Not IsCheckoutByMe(FromFid) Then
                    If objCheckInCheckOut.Checkout(drowRelation) = True Then
                        ' When blnGlbCheckRights is False after a successful Checkout call, the
                        ' grid is left unchanged and the A49 warning is shown instead.
                        If blnGlbCheckRights = True Then
                            gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY", strUserId)

                            Dim Isfile As Boolean
                            'check file is .lnk?
                            If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME").ToString.EndsWith(".lnk") Then
                                Isfile = True
                            Else
                                Isfile = False
                            End If

                            gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "ICON", GetIconIDX(System.IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME")), 1, Isfile))

                        Else
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If

                ' Cleanup runs only on the relation tab, because that is the only branch that
                ' creates these objects.
                drowRelation = Nothing
                dtrelation.Dispose()
                objCheckInCheckOut = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The Finally block disposes the dialog on every path, including the early Exit Sub
            ' calls and exceptions.
            frmCheckOutObj.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused shortcut's container record and removes its row from the shortcuts grid.
    ''' This happens only after the item exists, the user holds the overwrite-and-delete right, and
    ''' the user confirms.
    ''' </summary>
    Private Sub popbtmDelShrt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmDelShrt.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper = "TPSHORTCUTS" Then
                Dim Fileid As String
                Fileid = gvShortcuts.GetRowCellValue(gvShortcuts.FocusedRowHandle, gvShortcuts.Columns("Column1"))
                ' Column1 is split on ">" and the file name of the first part is used as the ID.
                ' For example, "a\b\FL12>Doc" gives strID(0) = "a\b\FL12" and an ID of "FL12". A
                ' value with no ">" is used whole.
                Dim strID() As String = Fileid.Split(">"c)
                Fileid = System.IO.Path.GetFileName(strID(0))
                ' The checks run in order: existence first (A44), then rights (A49), then
                ' confirmation (A265). A failure at any step stops before the delete.
                If IsFileFolderExist(Fileid) Then
                    If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, Fileid, Nothing) Then
                        If XtraMessageBox.Show(Message("A265"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Single quotes in the ID are doubled so that the value stays inside
                            ' the SQL string literal.
                            objDB.cmdExecuteNonQuery("Delete from container where fileid='" & Fileid.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)

                            'Delete the file from the datarow
                            Dim dr As DataRow = TryCast(gvShortcuts.GetRow(gvShortcuts.FocusedRowHandle), DataRowView).Row

                            ' The row is removed from the grid's bound DataTable directly, so the
                            ' grid updates without a requery. AcceptChanges then commits any
                            ' pending changes in the table.
                            CType(gdShortcuts.DataSource, DataTable).Rows.Remove(dr)
                            CType(gdShortcuts.DataSource, DataTable).AcceptChanges()

                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Undoes the focused relation item's checkout. On success it clears CHECKOUTBY and resets the
    ''' icon with status 0.
    ''' </summary>
    Private Sub popbtmUndoCheckout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmUndoCheckout.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper = "TPRELATION" Then
                Dim clsLocal As New clsCheckInCheckout(False, "", "")
                Dim dtrelation As New DataTable
                Dim drowRelation As DataRow
                Dim blnIshortcut As Boolean
                dtrelation.Columns.Add("ID")
                dtrelation.Columns.Add("Name")
                dtrelation.Columns.Add("LinkTo")
                dtrelation.Columns.Add("Path")
                drowRelation = dtrelation.NewRow
                drowRelation("ID") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                drowRelation("Name") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("NAME"))
                drowRelation("LinkTo") = DBNull.Value
                drowRelation("Path") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "Path")
                If clsLocal.UndoCheckout(drowRelation) = True Then
                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY", DBNull.Value)

                    'check file is .lnk?
                    If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME").ToString.EndsWith(".lnk") Then
                        blnIshortcut = True
                    Else
                        blnIshortcut = False
                    End If

                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "ICON", GetIconIDX(System.IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME")), 0, blnIshortcut))

                End If
                clsLocal = Nothing
                dtrelation.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the check-in dialog in Append mode for the focused relation item. The grid row is
    ''' updated only if the dialog returns OK.
    ''' </summary>
    Private Sub popbtmCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmCheckIn.ItemClick
        Try
            'checkin
            If TabInfo.SelectedTabPage.Name.ToUpper = "TPRELATION" Then
                Dim fromfid As String

                fromfid = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, gvRelation.Columns("FFID"))
                Dim frmChkInObj As New frmCheckin_new(fromfid, frmCheckin_new.OpenMode.Append, "", "")
                If frmChkInObj.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Clearing CHECKOUTBY and passing status 0 to GetIconIDX below mirror what
                    ' undo-checkout does after success.
                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "CHECKOUTBY", DBNull.Value)

                    'check file is .lnk?

                    Dim Isfile As Boolean
                    If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME").ToString.EndsWith(".lnk") Then
                        Isfile = True
                    Else
                        Isfile = False
                    End If

                    gvRelation.SetRowCellValue(gvRelation.FocusedRowHandle, "ICON", GetIconIDX(System.IO.Path.GetExtension(gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "NAME")), 0, Isfile))

                End If
                ' The dialog is disposed once its result has been handled. This cleanup runs only
                ' on the normal path.
                frmChkInObj.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a property row for the focused relation item and opens the cabinet/folder editor with
    ''' it.
    ''' </summary>
    Private Sub popbtmProperties_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmProperties.ItemClick
        Try
            ' The PREVIEW right is checked against the relation grid's FFID before the tab is
            ' tested, so a failing check exits regardless of which tab is selected.
            If FileFolderRight("", "", MainModule.RIGHT.PREVIEW, gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID"), Nothing) = False Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim drNewRow As DataRow
            Dim dtTable As DataTable
            ' Indices 0 to 13 hold the columns of the property table that the editor form
            ' receives.
            Dim objcols(14) As DataColumn

            If TabInfo.SelectedTabPage.Name.ToUpper = "TPRELATION" Then
                dtTable = New DataTable
                objcols(0) = New DataColumn("Name", Type.GetType("System.String"))
                objcols(1) = New DataColumn("Description", Type.GetType("System.String"))
                objcols(2) = New DataColumn("Created Date", Type.GetType("System.DateTime"))
                objcols(3) = New DataColumn("Modified Date", Type.GetType("System.DateTime"))
                objcols(4) = New DataColumn("Accessed Date", Type.GetType("System.DateTime"))
                objcols(5) = New DataColumn("Path", Type.GetType("System.String"))
                objcols(6) = New DataColumn("Check Out", Type.GetType("System.String"))
                objcols(7) = New DataColumn("Tag", Type.GetType("System.String"))
                objcols(8) = New DataColumn("ID", Type.GetType("System.String"))
                objcols(9) = New DataColumn("SectionID", Type.GetType("System.String"))
                objcols(10) = New DataColumn("Icon", Type.GetType("System.Object"))
                objcols(11) = New DataColumn("LinkTo", Type.GetType("System.String"))
                objcols(12) = New DataColumn("Out By", Type.GetType("System.String"))
                objcols(13) = New DataColumn("Size", Type.GetType("System.Double"))
                dtTable.Columns.AddRange(objcols)

                Dim dtr As DataTable
                Dim dts As DataTable
                ' The ID prefix chooses the source table: "FD" queries folderstructure and "FL"
                ' queries CONTAINER. Any other prefix builds no row.
                If gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID").ToString.StartsWith("FD") Then
                    ' The left join to usermaster turns CHECKOUTBY into a user name. CKName is an
                    ' empty string when the item is not checked out.
                    dtr = objDB.cmdDataTable("select FolderId, FolderName,Folderdesc,Foldercreatedate,FolderModifiedDate,FolderAccessedDate,CHECKOUTBY,SectionID,ICONID, " & _
                            "CASE WHEN F.CHECKOUTBY IS NULL THEN '' ELSE U1.USERNAME END as CKName  from folderstructure f left outer join usermaster u1 on f.checkoutby=u1.userid where f.folderid='" & gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID").ToString.Replace("'", "''") & "'")
                    ' The query filters on a single ID, so normally one row is built. If several
                    ' rows came back, drNewRow would end up holding the last one.
                    For k As Integer = 0 To dtr.Rows.Count - 1
                        drNewRow = dtTable.NewRow()
                        drNewRow("Name") = dtr.Rows(k)("FolderName")
                        drNewRow("Description") = dtr.Rows(k)("Folderdesc")
                        drNewRow("Created Date") = dtr.Rows(k)("Foldercreatedate")
                        drNewRow("Modified Date") = dtr.Rows(k)("FolderModifiedDate")
                        drNewRow("Accessed Date") = dtr.Rows(k)("FolderAccessedDate")
                        ' A folder's path, like a file's, comes from the relation row's FPATH.
                        drNewRow("Path") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FPATH")
                        drNewRow("Check Out") = dtr.Rows(k)("CHECKOUTBY")
                        ' Both branches set Tag to "b" and take ID and Path from the grid rather
                        ' than from the query.
                        drNewRow("Tag") = "b"
                        drNewRow("SectionID") = dtr.Rows(k)("SectionID")
                        ' Folders use the stored ICONID, whereas the file branch computes its
                        ' icon.
                        drNewRow("Icon") = dtr.Rows(k)("ICONID")

                        drNewRow("ID") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID")
                        drNewRow("Out By") = dtr.Rows(k)("CKName")
                        ' Folders have no size, so Size is set to DBNull.
                        drNewRow("Size") = DBNull.Value
                        dtTable.Rows.Add(drNewRow)
                    Next
                    dtr.Dispose()

                ElseIf gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID").ToString.StartsWith("FL") Then
                    dts = objDB.cmdDataTable("select FILEID, FILENAME,FILEDESC,FILECREATEDDATE,fileModifiedDate,fileAccessedDate,CHECKOUTBY,SectionID,LINKTO ,CASE WHEN F.CHECKOUTBY IS NULL THEN '' ELSE U1.USERNAME END as CKName,filesize from CONTAINER f left outer join usermaster u1 on f.checkoutby=u1.userid where f.FILEID='" & gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID").ToString.Replace("'", "''") & "'")
                    Dim Isfile As Boolean
                    Dim intCheckOutStatus As Integer
                    Dim strExtension As String
                    For k As Integer = 0 To dts.Rows.Count - 1
                        drNewRow = dtTable.NewRow()
                        drNewRow("Name") = dts.Rows(k)("FILENAME")
                        drNewRow("Description") = dts.Rows(k)("FILEDESC")
                        drNewRow("Created Date") = dts.Rows(k)("FILECREATEDDATE")
                        drNewRow("Modified Date") = dts.Rows(k)("FILEMODIFIEDDATE")
                        drNewRow("Accessed Date") = dts.Rows(k)("FILEACCESSEDDATE")
                        drNewRow("Path") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FPATH")
                        drNewRow("Check Out") = dts.Rows(k)("CHECKOUTBY")
                        drNewRow("Tag") = "b"
                        drNewRow("SectionID") = dts.Rows(k)("SectionID")

                        ' The extension decides both the shortcut flag and the icon. For example,
                        ' "a.lnk" gives ".lnk", which sets Isfile to True.
                        strExtension = System.IO.Path.GetExtension(drNewRow("Name"))

                        If strExtension.ToLower = ".lnk" Then
                            Isfile = True
                        Else
                            Isfile = False
                        End If

                        'check Out status.
                        If drNewRow("Check out") Is DBNull.Value Then
                            intCheckOutStatus = CheckOutStatus.Available
                        Else
                            If drNewRow("Check out") = strUserId Then
                                intCheckOutStatus = CheckOutStatus.CheckedOutToYou
                            Else
                                intCheckOutStatus = CheckOutStatus.CheckedOut
                            End If
                        End If

                        drNewRow("LinkTo") = dts.Rows(k)("LINKTO")

                        ' The file icon reflects the current user's check-out status, so two users
                        ' can see different icons for the same file.
                        drNewRow("Icon") = GetIconIDX(strExtension, intCheckOutStatus, Isfile)
                        drNewRow("Size") = dts.Rows(k)("FILESIZE")
                        drNewRow("ID") = gvRelation.GetRowCellValue(gvRelation.FocusedRowHandle, "FFID")
                        drNewRow("Out By") = dts.Rows(k)("CKName")

                        dtTable.Rows.Add(drNewRow)
                    Next
                    dts.Dispose()
                End If

            End If

            ' The editor receives the row object built above, not dtTable, and is shown
            ' modelessly.
            Dim objEditCabFol As New frmEditCabinetFolder(drNewRow, True)
            objEditCabFol.Show()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Makes the selected version current by calling SetasCurrent. This happens only on the version
    ''' tab with at least one row selected. The And operator evaluates both conditions.
    ''' </summary>
    Private Sub popbtmMkCrnt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popbtmMkCrnt.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper = "TPVERSION" And gvVersion.SelectedRowsCount > 0 Then
                SetasCurrent()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

End Class
End Namespace
