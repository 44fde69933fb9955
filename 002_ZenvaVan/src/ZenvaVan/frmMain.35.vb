Option Explicit On
Imports System.IO
Imports System.IO.Path
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.ServiceProcess
Imports Microsoft.Search.Interop
Imports Microsoft.Win32
Imports System.Management
Imports System.DirectoryServices
Imports Microsoft.CSharp
Imports Microsoft.VisualBasic
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Interop
Imports System.Threading.Thread
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports GalbeRio
Imports ZenvaVan.Common

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region " Windows Form Designer generated code "


#End Region


    ''' <summary>
    ''' This opens the selected list document. The blnOpenwith flag goes to clsFile.FileOpen, and
    ''' blndisablePrevNext goes to the PDF viewer.
    ''' </summary>
    Private Function FileOpen(Optional ByVal blnOpenwith As Boolean = False, Optional ByVal blndisablePrevNext As Boolean = False)
        Dim strarr(1) As String
        Dim blnFileOpen As Boolean = True
        Dim blnPreFileOpen As Boolean = True
        Try
            ' With no selection the function does nothing.
            If lbDocuments.SelectedIndex < 0 Then

            Else
                ' The file id is the text after the last backslash, e.g. "Docs\Sub\FL9" gives
                ' "FL9". With no backslash, LastIndexOf returns -1, so the whole string is taken.
                Dim strFileName As String = (documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1))
                ' A shortcut item is replaced by the id of its target, so the rights, path and
                ' check-out tests below all apply to the target.
                If CType(lbDocuments.SelectedItem, Object).ToString.EndsWith(".lnk") Then
                    strFileName = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
                End If

                If IsFileFolderExist(strFileName) Then

                    ' GetPath with "N" returns two parts joined by ">". strarr(0) serves as the
                    ' display path, and strarr(1) as the file name under the checkout or download
                    ' folder.
                    Dim strpath As String = GetPath(strFileName, "N")
                    strarr = strpath.Split(">")
                    ' AndAlso binds tighter than OrElse, so this reads as READ OrElse (PREVIEW
                    ' AndAlso the viewer can open the extension). The READ right alone admits any
                    ' file; PREVIEW admits only extensions that CanOpenbyGDPictureViewer accepts.
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.READ, strFileName, Nothing) OrElse _
                        FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.PREVIEW, strFileName, Nothing) AndAlso _
                        CanOpenbyGDPictureViewer(IO.Path.GetExtension(strarr(1).ToString).ToLower) Then

                        ' A file checked out by the current user opens from the local checkout
                        ' folder. No download happens and no Viewed event is recorded.
                        If (IsCheckoutByMe(strFileName)) Then
                            clsFile.FileOpen(strCheckoutFilePath.ToString & "\" & strarr(1).ToString, blnOpenwith, False, "", False)
                        Else

                            ' Example: display path "Docs\Report" and stored name "FL9.pdf" give
                            ' "Docs\Report.pdf".
                            Dim strDisplayName As String = strarr(0) & IO.Path.GetExtension(strarr(1))

                            mySocket.SendMessage(mySocket.clientsocket, "DOW5" & strDisplayName.ToString & ">")

                            mySocket.strSourcePhysicalPath = strDisplayName.ToString
                            mySocket.strFileNamePath = strarr(1).ToString

                            mySocket.DownloadFile(False, False)

                            ' Any failure in the viewer branch falls back to opening the
                            ' downloaded copy directly, with False as the last argument instead of
                            ' True.
                            Try
                                Dim thumbnail() As Byte = objDB.cmdExecuteScalar("Select Thumbnail from container where fileid ='" & Replace(strFileName, "'", "''") & "'", False)
                                If useDVPDFView Then

                                    Dim FrmDVViewer As frmPDFViewer
                                    FrmDVViewer = New frmPDFViewer(strarr(1).ToString, IO.Path.GetFileName(strarr(0)), blndisablePrevNext)
                                    FrmDVViewer.ShowDialog()
                                    ' The viewer's results and notes are read before Dispose.
                                    Dim MoveFile As Boolean = FrmDVViewer.showEditor
                                    Dim FileID As String = FrmDVViewer.MovedFileID
                                    'for copy notes from child to parent forem
                                    DocNoteWindow.Notes = FrmDVViewer.DocNotesWindow.Notes
                                    FrmDVViewer.Dispose()

                                    If MoveFile Then
                                        ' MovedFileID from the viewer replaces the path and name,
                                        ' so from here on strarr describes that file, not the one
                                        ' first opened.
                                        strpath = GetPath(FileID, "N")
                                        strarr = strpath.Split(">")
                                        If strarr(1).ToString.ToLower.EndsWith(".pdf") = True Then

                                            frmobjpdfeditor = New frmPdfEditor(strarr(0), strCheckoutFilePath & strarr(1), False, "")

                                            frmobjpdfeditor.ShowDialog()
                                            'for copy notes from child to parent forem
                                            DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes

                                            FillTabPage()
                                        Else
                                            clsFile.FileOpen(strDownloadPath.ToString & "\" & strarr(1).ToString, blnOpenwith, True, "", True)
                                            AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & strarr(1).ToString, strFileName)
                                        End If
                                    End If

                                Else
                                    clsFile.FileOpen(strDownloadPath.ToString & "\" & strarr(1).ToString, blnOpenwith, True, "", True)
                                    AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & strarr(1).ToString, strFileName)
                                End If
                            Catch ex As Exception
                                clsFile.FileOpen(strDownloadPath.ToString & "\" & strarr(1).ToString, blnOpenwith, True, "", False)
                                AddHashTableData(HashOpenDocuments, strDownloadPath.ToString & "\" & strarr(1).ToString, strFileName)
                            End Try
                            ' The Viewed audit event is written only on the download path.
                            AddEvent(IO.Path.GetFileNameWithoutExtension(strDisplayName), AuditEvent.Viewed, 2)
                        End If


                        ' The access date is written on both branches and uses the server clock,
                        ' not the local one.
                        Dim str As String
                        str = "Update container set FILEACCESSEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FILEID ='" & Replace(strFileName, "'", "''") & "'"
                        objDB.cmdExecuteNonQuery(str, Nothing, Nothing, Nothing, Nothing)
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Function

    Private Sub miOpen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpen.ItemClick

        Try

            WaitCursor()
            ' FileOpen catches its own exceptions, so the cursor is normally restored.
            Call FileOpen()
            DefaultCursorSB()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub miCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckIn.ItemClick
        Dim blnTemp As Boolean = True
        Dim FrmTempCheckIn As frmCheckin_new = Nothing

        Try
            ' The focused node's first-column text picks the root node that must also be selected:
            ' "Task In" is node 0, "Task Out" node 1 and "Personal" node 2. Any other text skips
            ' this test.
            Select Case trvTask.FocusedNode.GetDisplayText(0)
                Case "Task In"
                    If Not objMain.trvTask.Nodes.Item(0).Selected Then Exit Sub
                Case "Task Out"
                    If Not objMain.trvTask.Nodes.Item(1).Selected Then Exit Sub
                Case "Personal"
                    If Not objMain.trvTask.Nodes.Item(2).Selected Then Exit Sub
            End Select
            Dim strpath As String
            Dim dRow As DataRow
            Dim strarr() As String
            Dim objDataTable As DataTable
            Dim objCheckInCheckout As clsCheckInCheckout

            objCheckInCheckout = New clsCheckInCheckout(True, "", "")
            FrmTempCheckIn = New frmCheckin_new
            ' Only the single selected document is checked in, so the subfolder option is forced
            ' off.
            FrmTempCheckIn.ChkSubFolders.Checked = False
            FrmTempCheckIn.ChkSubFolders.Enabled = False
            ' Cancel leaves before any database work; Finally still disposes the dialog.
            If FrmTempCheckIn.ShowDialog(objMain) = DialogResult.Cancel Then Exit Sub
            objCheckInCheckout.SetCheckinParameter(blnCreateVersion, FrmTempCheckIn.blnChekinDel, FrmTempCheckIn.blnCheckout, False)


            ' Only the schema is needed here. The row from NewRow goes to CheckIn without ever
            ' being added to the table.
            objDataTable = New DataTable
            objDataTable.Columns.Add(New DataColumn("ID"))
            objDataTable.Columns.Add(New DataColumn("NAME"))
            objDataTable.Columns.Add(New DataColumn("SIZE"))
            objDataTable.Columns.Add(New DataColumn("LINKTO"))

            ' With no selection the index is -1, the ArrayList lookup throws, and the Catch below
            ' logs it.
            Dim strFileName As String = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            If CType(lbDocuments.SelectedItem, Object).ToString.EndsWith(".lnk") Then
                strFileName = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
            End If


            If IsFileFolderExist(strFileName) Then
                ' If the file is not checked out, nothing happens and no message is shown.
                If IsCheckOut(strFileName) Then
                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), _
                                       objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), _
                                                               MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) OrElse _
                                                    FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), _
                                                                                        objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), _
                                                                                                                   MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then


                        ' A user holding CREATEVERSION but not OVERWRITEANDDELETE may check in
                        ' only while blnCreateVersion is set.
                        If Not FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), _
                                           objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), _
                                                                              MainModule.RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) And blnCreateVersion = False Then

                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        strpath = GetPath(strFileName, "N")

                        dRow = objDataTable.NewRow

                        ' ID and LINKTO both hold the resolved id, which is the target for a
                        ' shortcut, while NAME keeps the list item.
                        dRow("ID") = strFileName
                        dRow("NAME") = lbDocuments.SelectedItem
                        dRow("SIZE") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(strFileName, "'", "''") & "'", False)
                        dRow("LINKTO") = strFileName
                        If objCheckInCheckout.CheckIn(dRow, False, -1) Then
                            ' The icon's second argument is 1 if the user chose to keep the file
                            ' checked out and 0 otherwise.
                            If FrmTempCheckIn.chkCheckout.Checked Then
                                CType(lbDocuments.SelectedItem, Object).ImageIndex = GetIconIDX(IO.Path.GetExtension(CType(lbDocuments.SelectedItem, Object).ToString), 1, False)
                            Else
                                CType(lbDocuments.SelectedItem, Object).ImageIndex = GetIconIDX(IO.Path.GetExtension(CType(lbDocuments.SelectedItem, Object).ToString), 0, False)
                            End If
                            ' After a versioned check-in, the path is read again and the entry for
                            ' its parent folder is refreshed.
                            If blnCreateVersion Then
                                strpath = GetPath(strFileName, "N")
                                strarr = strpath.Split(">")
                                EditHashTable(IO.Path.GetDirectoryName(strarr(0)), True)
                            End If

                        End If

                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    Exit Sub
                End If

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        Finally
            If FrmTempCheckIn IsNot Nothing Then FrmTempCheckIn.Dispose()
        End Try
    End Sub

    Private Sub miRequestCheckIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miRequestCheckIn.ItemClick
        Try
            Dim colNames As New ArrayList
            Dim colValues As New ArrayList


            colNames.Add("fileid")

            Dim strFileID As String = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)

            'Check for Shortcut. 

            Dim strPath As String = GetPath(strFileID, "N")

            ' This tests the stored name returned by GetPath for ".lnk", while FileOpen and
            ' check-in test the list item text instead.
            If strPath.Substring(strPath.LastIndexOf(">") + 1).EndsWith(".lnk") Then
                strFileID = objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(strFileID, "'", "''") & "'", False)
            End If

            Dim dtCheckedOutBy As New DataTable

            If IsFileFolderExist(strFileID) Then
                colValues.Clear()
                colValues.Add(strFileID)
                ' An empty result means nobody holds the file, and then nothing is shown.
                dtCheckedOutBy = objDB.storeProcedureDataTable("checked_out_by", colNames, colValues, Nothing)
                If dtCheckedOutBy.Rows.Count > 0 Then
                    Dim strCheckedOutBy As String = dtCheckedOutBy.Rows(0).Item(0)
                    strPath = GetPath(strFileID, "N")
                    ' The form gets the fixed prefix, then the stored name, ">" and the id.
                    ' Example: path "Docs\Report>FL9.pdf" with id FL9 gives the prefix plus
                    ' "FL9.pdf>FL9".
                    Dim frmRequest As New frmRequestCheckIn("Melranex\" & strPath.Substring(strPath.LastIndexOf(">") + 1) & ">" & strFileID, strCheckedOutBy)
                    frmRequest.ShowDialog()
                    frmRequest.Dispose()
                End If
                dtCheckedOutBy.Dispose()

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lbDocuments_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lbDocuments.DoubleClick
        Try
            WaitCursor()
            ' A double-click passes True for blndisablePrevNext; the menu command leaves it False.
            FileOpen(, True)
            DefaultCursorSB()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popHelp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popHelp.ItemClick, mnuHelp.ItemClick
        Try

            ' A failure to start the browser is only logged.
            System.Diagnostics.Process.Start("http://www.vendor-help.example/help/OnlineHelp-Pro.html")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)

        End Try
    End Sub


    Private Sub gvTasks_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvTasks.MouseDown
        Try
            Mouse_RightClick = (e.Button = Windows.Forms.MouseButtons.Right)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picNewTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNewTask.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picEditTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picEditTask.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picDeleteTask_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDeleteTask.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picTaskPriority_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picTaskPriority.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub picMarkDone_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMarkDone.MouseDown
        Try
            Mouse_RightClick = IIf(e.Button = Windows.Forms.MouseButtons.Right, True, False)
        Catch ex As Exception
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub SaveApplicationCloseTime()
        Try
            ' Converting the short-time text back to a Date gives today at the current hour and
            ' minute with zero seconds. At 14:37:45 it compares against 14:37, and on a match the
            ' stored close time becomes 14:38, one minute after the minute the reminder timer last
            ' ticked in.
            If timeLastTimerReminderTick = CType(FormatDateTime(Now, DateFormat.ShortTime), Date) Then
                ' In a custom format, "/" is replaced by the current culture's date separator.
                editXml("ApplicationCloseTime", Format(Now.AddMinutes(1), "MM/dd/yyyy HH:mm"), False)
            Else
                editXml("ApplicationCloseTime", Format(Now, "MM/dd/yyyy HH:mm"), False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popEditpdfgrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popEditpdfgrid.ItemClick
        Try
            Dim strarr() As String
            Dim strpathLabel As String
            Dim strID As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")
            ' Only ids starting with "FL" are handled; any other id does nothing. An id shorter
            ' than two characters throws and is logged.
            Select Case CType(strID.Substring(0, 2), String)
                Case "FL"


                    strpathLabel = GetPath(strID, "N")
                    If strpathLabel.Split(">") Is "False" Then Exit Sub
                    strarr = strpathLabel.Split(">")

                    If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), _
                                                   objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), _
                                                                  MainModule.RIGHT.CREATEVERSION, Nothing, Nothing) Then
                        ' Editing starts only if the check-out succeeds. The editor then works on
                        ' the copy under the configured CheckoutPath.
                        If clsFile.CheckOut(True) Then


                            Dim strPdfFilePath As String = getXml("CheckoutPath")


                            strPdfFilePath = strPdfFilePath & "\" & strarr(1)

                            frmobjpdfeditor = New frmPdfEditor(strarr(0), strPdfFilePath, False, "")


                            frmobjpdfeditor.ShowDialog()
                            'for copy notes from child to parent forem
                            DocNoteWindow.Notes = frmobjpdfeditor.DocNotesWindow.Notes

                            frmobjpdfeditor.Dispose()
                            FillTabPage()


                        End If
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then System.Windows.Forms.MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Sub


End Class
End Namespace
