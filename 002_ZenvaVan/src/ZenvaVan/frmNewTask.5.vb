' Handles the New Task form's member list, its close button and the document menu actions on the
' row focused in the layoutIcon view. The document actions are check out, check in, request
' check-in and open. Each one first takes the file ID from the focused row's FilePath and follows
' .lnk rows to their target through container.linkto. It then checks that the file exists and that
' the user has the needed rights before acting. After a check-out or check-in it rewrites the Icon
' column in dtDoc and adds an ImageComboBoxItem to imgflagVgd. Every method catches its own
' exceptions, logs them with WriteLog and shows them only when show_error is True.
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Moves every entry from lbUsers into both lbTaskMembers and the TaskMember collection.
    ''' lbUsers is cleared only after the loop, because changing lbUsers.Items inside the For Each
    ''' would throw. If an Add throws partway, the items already copied stay in both targets while
    ''' lbUsers keeps them all, so they could be added twice on a retry.
    ''' </summary>
    Private Sub cmdAddAllMembers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAllMembers.Click
        Try
            Dim obj As Object
            For Each obj In lbUsers.Items
                lbTaskMembers.Items.Add(obj)
                TaskMember.Add(obj)
            Next
            lbUsers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form; an exception during closing is logged and shown only when show_error is
    ''' set.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks out the focused document. The checkout options come from the frmCheckOut dialog or
    ''' from saved settings, and then a one-row table describing the file is passed to
    ''' clsCheckInCheckout.Checkout.
    ''' </summary>
    Private Sub miCheckOut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckOut.ItemClick
        Dim blnClos As Boolean = True
        Dim frm As frmCheckOut = Nothing

        Try
            Dim objCheckOut As New clsCheckInCheckout(False, "", "")
            ' When ShowCheckoutForm is False the dialog is shown. Its subfolder option is
            ' unchecked and disabled because a single file is being checked out.
            If getXml("ShowCheckoutForm") = False Then
                frm = New frmCheckOut
                frm.blnSubFld = False
                frm.blnFileCheckout = True
                frm.rbtnOpen.Enabled = True
                frm.ChkSubFolders.Checked = False
                frm.ChkSubFolders.Enabled = False
                ' blnClose is tested before ShowDialog as well as after it, so a form already
                ' flagged to close is never shown. Each Return still runs the Finally block that
                ' disposes frm.
                If frm.blnClose = True Then Return
                frm.ShowDialog()
                If frm.blnClose = True Then Return
                ' Radio index 0 passes False as the third checkout argument, and any other index
                ' passes True.
                If frm.rbtnOpen.SelectedIndex = 0 Then
                    objCheckOut.SetCheckoutParameter(frm.blnOpenFile, frm.blnSubFld, False)
                Else
                    objCheckOut.SetCheckoutParameter(frm.blnOpenFile, frm.blnSubFld, True)
                End If
            Else
                ' Without the dialog, the open-after-checkout choice comes from the
                ' checkoutfileopen setting. CBool throws into the Catch if that value is not
                ' convertible.
                objCheckOut.SetCheckoutParameter(CBool(getXml("checkoutfileopen")), False, False)
            End If

            ' The ID, NAME and LINKTO columns shape the row handed to Checkout. ID and LINKTO both
            ' hold the resolved file ID.
            Dim dtTemp As New DataTable
            Dim drow As DataRow
            dtTemp.Columns.Add(New DataColumn("ID"))
            dtTemp.Columns.Add(New DataColumn("NAME"))
            dtTemp.Columns.Add(New DataColumn("LINKTO"))


            ' The file ID is the text after the last backslash, so "A\B\123" gives "123". With no
            ' backslash, LastIndexOf returns -1 and the whole string is kept. ToString throws if
            ' the cell is Nothing.
            Dim strFilePath As String = Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FilePath").ToString ' FilePath
            Dim strFileName As String = strFilePath.Substring(strFilePath.LastIndexOf("\") + 1)  'FileName

            ' For shortcut rows the ID is replaced by the target stored in container.linkto.
            ' Single quotes are doubled so the ID sits inside the SQL string literal.
            If Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName").ToString.EndsWith(".lnk") = True Then
                strFileName = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
            End If

            ' Three checks run in turn: the file exists, the user holds OVERWRITEANDDELETE or
            ' CREATEVERSION, and the file is not already checked out. Each failure shows its own
            ' message (A156, A49 or A137) and stops.
            If IsFileFolderExist(strFileName) = True Then
                If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, strFileName, Nothing) = True OrElse FileFolderRight("", "", MainModule.RIGHT.CREATEVERSION, strFileName, Nothing) = True Then
                    If IsCheckOut(strFileName) = False Then
                        drow = dtTemp.NewRow
                        drow("ID") = strFileName
                        drow("NAME") = Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName").ToString 'FileName
                        drow("LINKTO") = strFileName
                        If objCheckOut.Checkout(drow) = True Then
                            ' On success the row's icon is recomputed with state argument 1 and
                            ' registered in imgflagVgd under the row's SrNo, the grid cell is
                            ' updated and the form closes. Indexing dtDoc.Rows by the focused row
                            ' handle relies on row handles matching dtDoc's row order.
                            dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon") = GetIconIDX(IO.Path.GetExtension(Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName")), 1, False)
                            Dim imgItemVgd As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(CStr(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("FileName")), CInt(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("SrNo")), CInt(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon")))
                            imgflagVgd.Items.Add(imgItemVgd)

                            Me.layoutIcon.SetFocusedRowCellValue("Icon", dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon"))
                            Me.Close()
                        Else
                            Return
                        End If
                    Else
                        XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' Disposes the dialog on every path, including the early Returns inside the Try.
            If frm IsNot Nothing Then frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the focused document in normal mode under a wait cursor. FileOpen catches its own
    ''' exceptions, so the cursor reset after it normally runs.
    ''' </summary>
    Private Sub miOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpen.ItemClick
        Try
            'open file call
            WaitCursor()
            FileOpen(False)
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks in the focused document. frmCheckin_new is shown with blnTaskin set and subfolders
    ''' disabled, and choosing Cancel ends the method before anything changes.
    ''' </summary>
    Private Sub miCheckIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckIn.ItemClick
        Dim frmCheckIn As frmCheckin_new = Nothing
        Try
            Dim strSourceFile As String
            Dim objCheckIn As New clsCheckInCheckout(True, "", "")
            frmCheckIn = New frmCheckin_new
            frmCheckIn.ChkSubFolders.Checked = False
            frmCheckIn.ChkSubFolders.Enabled = False
            frmCheckIn.blnTaskin = True
            If frmCheckIn.ShowDialog(objMain) = DialogResult.Cancel Then Return

            ' The create-version choice comes from blnCreateVersion, which is set outside this
            ' method. The delete and keep-checked-out choices come from the dialog.
            objCheckIn.SetCheckinParameter(blnCreateVersion, frmCheckIn.blnChekinDel, frmCheckIn.blnCheckout, False)
            Dim dtTemp As New DataTable
            Dim drow As DataRow

            ' Unlike check-out, the row also carries SIZE, filled below from container.filesize.
            dtTemp.Columns.Add(New DataColumn("ID"))
            dtTemp.Columns.Add(New DataColumn("NAME"))
            dtTemp.Columns.Add(New DataColumn("SIZE"))
            dtTemp.Columns.Add(New DataColumn("LINKTO"))
            Dim strFilePath As String = CType(Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FilePath"), String) ' FilePath
            strSourceFile = strFilePath.Substring(strFilePath.LastIndexOf("\") + 1)
            If Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName").ToString.EndsWith(".lnk") = True Then
                strSourceFile = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strSourceFile, "'", "''") & "'", False)
            End If

            If IsFileFolderExist(strSourceFile) = True Then
                ' Either right lets the user continue, but without OVERWRITEANDDELETE a check-in
                ' is allowed only when blnCreateVersion is True. For example, a user holding only
                ' CREATEVERSION with blnCreateVersion False gets A49.
                If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, strSourceFile, Nothing) = True OrElse FileFolderRight("", "", MainModule.RIGHT.CREATEVERSION, strSourceFile, Nothing) = True Then
                    If FileFolderRight("", "", MainModule.RIGHT.OVERWRITEANDDELETE, strSourceFile, Nothing) = False And blnCreateVersion = False Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                    Dim stPhyPath As String = GetPath(strSourceFile, "N")
                    drow = dtTemp.NewRow
                    drow("ID") = strSourceFile
                    drow("NAME") = Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName").ToString 'FileName
                    drow("SIZE") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(strSourceFile, "'", "''") & "'", False)
                    drow("LINKTO") = strSourceFile
                    ' CheckIn is called with False and -1 as its extra arguments. When it returns
                    ' False the method falls through to Finally with no message.
                    If objCheckIn.CheckIn(drow, False, -1) = True Then
                        ' The icon state argument is 1 when the user kept the file checked out and
                        ' 0 otherwise, so the icon tracks the file's new checkout status.
                        If frmCheckIn.chkCheckout.Checked = True Then
                            dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon") = GetIconIDX(IO.Path.GetExtension(Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName")), 1, False)
                            Dim imgItemVgd As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(CStr(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("FileName")), CInt(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("SrNo")), CInt(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon")))
                            imgflagVgd.Items.Add(imgItemVgd)
                        Else
                            dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon") = GetIconIDX(IO.Path.GetExtension(Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName")), 0, False)
                            Dim imgItemVgd As New DevExpress.XtraEditors.Controls.ImageComboBoxItem(CStr(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("FileName")), CInt(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("SrNo")), CInt(dtDoc.Rows(Me.layoutIcon.FocusedRowHandle)("Icon")))
                            imgflagVgd.Items.Add(imgItemVgd)
                        End If
                        ' Element 0 of the ">"-split GetPath result is the physical path. After a
                        ' version is created, its directory is passed to EditHashTable with True.
                        If blnCreateVersion = True Then
                            Dim strOFPhyPath() As String = GetPath(strSourceFile, "N").Split(">")
                            EditHashTable(IO.Path.GetDirectoryName(strOFPhyPath(0)), True)
                        End If

                        Return
                    End If
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            If frmCheckIn IsNot Nothing Then frmCheckIn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up who holds the file through the checked_out_by stored procedure, keyed by fileid. If
    ''' a row comes back, frmRequestCheckIn opens for that user. With no rows nothing is shown and
    ''' no message appears.
    ''' </summary>
    Private Sub miRequestCheckIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miRequestCheckIn.ItemClick
        Try
            Dim arrColumns As New ArrayList
            Dim arrValues As New ArrayList
            arrColumns.Add("fileid")
            Dim strSourceFile As String = Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FilePath").ToString 'FilePath
            strSourceFile = strSourceFile.Substring(strSourceFile.LastIndexOf("\") + 1)
            If Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName").ToString.EndsWith(".lnk") = True Then
                strSourceFile = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strSourceFile, "'", "''") & "'", False)
            End If

            Dim dt As New DataTable
            If IsFileFolderExist(strSourceFile) = True Then
                ' The folder path and file ID are joined with ">", so "Cab>Folder" and "123" give
                ' "Cab>Folder>123".
                Dim strCabinetFolderID As String = Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileNamePath").ToString + ">" + strSourceFile
                Dim strCheckedOutUserID As String

                arrValues.Clear()

                arrValues.Add(strSourceFile)

                dt = objDB.storeProcedureDataTable("checked_out_by", arrColumns, arrValues, Nothing)
                If dt.Rows.Count > 0 Then
                    ' The checkout holder is taken from the first column of the first row and
                    ' converted implicitly to a string.
                    strCheckedOutUserID = dt.Rows(0)(0)
                    Dim frmReqCheckin As New frmRequestCheckIn(strCabinetFolderID, strCheckedOutUserID)

                    frmReqCheckin.ShowDialog()
                    frmReqCheckin.Dispose()
                End If

                dt.Dispose()
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Relays the vault's NewCabinetFolder event to NewCabinetFolder, always passing True as the
    ''' third argument.
    ''' </summary>
    Private Sub objOpenVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objOpenVault.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    '''open file 
    ''' </summary>
    ''' <param name="blnOpenwith"></param>
    ''' <remarks></remarks>
    Private Function FileOpen(Optional ByVal blnOpenwith As Boolean = False)
        ' Opens the focused document. A file the current user has checked out opens from the
        ' checkout folder. Any other file is downloaded first and shown in the built-in PDF viewer
        ' or the default handler, and a Viewed audit event is logged.
        Dim strTempFileName As String
        Dim strFlag As String
        Dim strFilePath As String
        Dim arrFilePath(1) As String
        Dim blnInsertedTRNS As Boolean = True

        Try
            If layoutIcon.RowCount < 0 Then Exit Function
            strFilePath = CType(Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FilePath"), String) 'FilePath
            strTempFileName = strFilePath.Substring(strFilePath.LastIndexOf("\") + 1)  'FileName
            If Me.layoutIcon.GetRowCellValue(Me.layoutIcon.FocusedRowHandle, "FileName").ToString.EndsWith(".lnk") = True Then
                strTempFileName = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strTempFileName, "'", "''") & "'", False)
            End If
            If IsFileFolderExist(strTempFileName) = True Then
                ' GetPath with "N" returns the physical path and the file name separated by ">".
                ' Code below reads both parts, so a result without ">" throws into the outer
                ' Catch.
                arrFilePath = GetPath(strTempFileName, "N").Split(">")
                Dim intFlag As Integer
                ' Without READ the user may still view the file through the GDPicture viewer.
                ' intFlag is 1 only when the name has an extension and PREVIEW is granted;
                ' otherwise it stays 0, and CanOpenbyGDPictureViewer decides.
                If FileFolderRight("", "", MainModule.RIGHT.READ, strTempFileName, Nothing) = False Then
                    If System.IO.Path.HasExtension(arrFilePath(1).ToString) Then
                        If FileFolderRight("", "", MainModule.RIGHT.PREVIEW, strTempFileName, Nothing) Then
                            intFlag = 1
                        End If
                    Else
                        intFlag = 0
                    End If
                    If CanOpenbyGDPictureViewer(CBool(intFlag)) = False Then
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Function
                    End If
                End If
                ' A file checked out by the current user opens from its local copy under
                ' strCheckoutFilePath, with no download. This path returns before the audit event
                ' is recorded.
                If IsCheckoutByMe(strTempFileName) = True Then
                    clsFile.FileOpen(strCheckoutFilePath.ToString & "\" & arrFilePath(1).ToString, blnOpenwith, False, strFilePath, False)
                    Exit Function
                End If

                ' download the file 
                strFlag = arrFilePath(0) & Path.GetExtension(arrFilePath(1))
                mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strFlag.ToString & ">")

                mySocket.strSourcePhysicalPath = strFlag.ToString
                mySocket.strFileNamePath = arrFilePath(1).ToString

                mySocket.DownloadFile(False, False)

                Try
                    ' Any exception in this block, including a failed Byte() cast of the thumbnail
                    ' query result, falls to the inner Catch. That Catch opens the downloaded copy
                    ' with the default handler, passing False as the last argument.
                    Dim objbvThumbnail() As Byte = CType(objDB.cmdExecuteScalar("Select Thumbnail from container where fileid ='" & Replace(strTempFileName, "'", "''") & "'", False), Byte())
                    ' With the built-in viewer, notes from the viewer are copied back to the main
                    ' window after it closes. If the user asked to edit, the path is resolved
                    ' again from MovedFileID and the file opens in frmPdfEditor from the checkout
                    ' folder.
                    If useDVPDFView = True Then
                        Dim frmPDFView As New frmPDFViewer(arrFilePath(1).ToString, IO.Path.GetFileName(arrFilePath(0)), True)
                        frmPDFView.ShowDialog()
                        Dim blnEditDoc As Boolean = frmPDFView.showEditor
                        Dim movedFileID As String = frmPDFView.MovedFileID
                        objMain.DocNoteWindow.Notes = frmPDFView.DocNotesWindow.Notes
                        frmPDFView.Dispose()
                        If blnEditDoc = True Then
                            arrFilePath = GetPath(movedFileID, "N").Split(">")
                            frmobjpdfeditor = New frmPdfEditor(arrFilePath(0), strCheckoutFilePath & "\" & arrFilePath(1), False, "")

                            frmobjpdfeditor.ShowDialog()
                            objMain.DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes
                        End If

                    Else
                        ' Otherwise the downloaded copy opens from strDownloadPath.
                        ' HashOpenDocuments then maps that local path to the file ID.
                        clsFile.FileOpen(strDownloadPath.ToString & "\" & arrFilePath(1).ToString, blnOpenwith, True, "", True)

                        AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & arrFilePath(1).ToString, strTempFileName)

                    End If

                Catch ex As Exception
                    clsFile.FileOpen(strDownloadPath.ToString & "\" & arrFilePath(1).ToString, blnOpenwith, True, "", False)
                    AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & arrFilePath(1).ToString, strTempFileName)
                End Try

                ' The audit entry uses strFlag's name without its extension, which is the last
                ' segment of the physical path, and type 2 marks it as a file.
                AddEvent(IO.Path.GetFileNameWithoutExtension(strFlag), AuditEvent.Viewed, 2) '2 = File

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' The change flag is set only when blnFormLoad is False, so values put into the pickers while
    ''' the form loads are not counted as user edits.
    ''' </summary>
    Private Sub dtpDueDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDueDate.EditValueChanged
        Try
            If blnFormLoad = False Then
                blnDueDateChanged = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The reminder date and the reminder time both set the same blnReminderChanged flag.
    ''' </summary>
    Private Sub dtpReminderDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpReminderDate.EditValueChanged
        Try
            If blnFormLoad = False Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Paired with the reminder date handler; a change to either field marks the reminder as
    ''' changed once loading is over.
    ''' </summary>
    Private Sub dtpReminderTime_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpReminderTime.EditValueChanged
        Try
            If blnFormLoad = False Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Calls RefreshDataSource on a new clsTaskManipulation, built with Nothing arguments, once for
    ''' each GridControl on the main form's selected tab. Two grids cause two refreshes, and a tab
    ''' with no grid causes none.
    ''' </summary>
    Private Sub refreshDataSource()
        Dim objTask As clsTaskManipulation
        Try
            Dim ctl As Control
            For Each ctl In objMain.tcmain.SelectedTabPage.Controls
                If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
                    objTask = New clsTaskManipulation(Nothing, Nothing)
                    objTask.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
