' Links the active grid view to the explorer tree and to the form's menus. The Path of the focused
' grid row is used to find and focus the matching tree node; unloaded folders are filled as
' needed. The open-in-new-tab handlers then choose a tab, refill it with FillTabPage and refresh
' the menus through MenuOnKeyUp. GridSelectionMenu turns the ID prefixes and Check Out values of
' the selected rows into arguments for MenuEnableDisable or MenuEnableDisableGrid. The email
' handler exports the selected files to a temp folder and attaches them through the MAPI controls,
' using Outlook for two MAPI error numbers. gvActiveView, trvExplorer, tcMain and blnSearchThread
' are state shared by these handlers.
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Relationship"
#Region "FindNodeTreeview"
    ''' <summary>
    ''' Reads the Path cell of the focused grid row and looks it up in the tree's Path column. If
    ''' that lookup fails, it searches the direct children of the focused tree node. With blnFlg
    ''' True the node is returned. Otherwise the node is focused and the function returns Nothing.
    ''' Errors are logged and also yield Nothing.
    ''' </summary>
    Public Function FindNodeTreeview(Optional ByVal blnFlg As Boolean = False) As Object
        Try
            Dim fnode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim strPath As String = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path").FieldName)
            If blnFlg Then
                fnode = trvExplorer.FindNodeByFieldValue("Path", strPath)
                If Not fnode Is Nothing Then
                    Return fnode
                Else
                    ' This fallback only covers a target that sits directly under the node that is
                    ' focused now.
                    Return findChildNodes(trvExplorer.FocusedNode, strPath)
                End If
            Else
                fnode = trvExplorer.FindNodeByFieldValue("Path", strPath)
                If Not fnode Is Nothing Then
                    trvExplorer.SetFocusedNode(fnode)
                Else
                    trvExplorer.SetFocusedNode(findChildNodes(trvExplorer.FocusedNode, strPath))
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function
#End Region
#Region "FindChildNodes"
    ''' <summary>
    ''' Both callers pass trvExplorer.FocusedNode, so expanding fnode and then walking the focused
    ''' node's children refer to the same node. With no match, or on an error, the function ends
    ''' without a Return and yields Nothing.
    ''' </summary>
    Public Function findChildNodes(ByVal fnode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal strPath As String) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            Dim SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            fnode.Expanded = True
            For Each SelectedNode In trvExplorer.FocusedNode.Nodes
                ' Each child is matched on column index 1 and not on the Path field. StrComp
                ' returns 0 only when the strings are equal under the file's comparison setting.
                If StrComp(SelectedNode(1).ToString, strPath) = 0 Then
                    Return SelectedNode
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function
#End Region
#Region "PopForOpenInTabTree "
    ''' <summary>
    ''' Passes the focused tree node's Path to selectTabPage. When that returns False, the last tab
    ''' page is selected. The selected tab is then filled, and the menus are refreshed for the node.
    ''' </summary>
    Private Sub popOpenNewtabTree_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenNewtabTree.ItemClick
        Try
            If selectTabPage(trvExplorer.FocusedNode("Path")) = False Then
                tcMain.SelectedTabPage = tcMain.TabPages.Item(tcMain.TabPages.Count - 1)
            End If
            FillTabPage()
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        Catch Exp As Exception
            WriteLog(Exp.ToString())
            If Show_Error Then MsgBox(Exp.ToString)
        End Try
    End Sub
#End Region
#Region "Common menu for OpenInNewTab from grid & treeList"
    ''' <summary>
    ''' Shared by the grid popup and the main menu. A search tab (Tag "&lt;Search&gt;") has to
    ''' locate the result's node in the tree first. Any other tab focuses the node for the grid row
    ''' and opens it in the last tab.
    ''' </summary>
    Private Sub popOpenNewTabGrid_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popOpenNewTabGrid.ItemClick, mnuOpenNewTab.ItemClick
        Try


            If tcMain.SelectedTabPage.Tag = "<Search>" Then
                ' Only search rows whose Tag cell is "b" are opened. Other rows reach only the
                ' menu refresh at the end.
                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Tag")) = "b" Then
                    blnSearchThread = True
                    Dim strpth As String
                    strpth = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
                    Dim fnode As DevExpress.XtraTreeList.Nodes.TreeListNode
                    fnode = trvExplorer.FindNodeByFieldValue("Path", strpth)
                    If fnode Is Nothing Then
                        Try
                            ' Loads the tree one level at a time down to the parent folder.
                            ' Example: "C\F1\F2\doc" gives four parts, and the loop visits "C",
                            ' "C\F1" and "C\F1\F2". Each of these is filled by clsTree.FillFolder
                            ' if it has no children yet, so that the final lookup of the full path
                            ' can succeed.
                            Dim strArrPath() As String = strpth.Split("\")
                            Dim strCount As Integer
                            Dim trNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                            For strCount = 0 To strArrPath.Length - 2
                                If strCount = 0 Then
                                    trNode = trvExplorer.FindNodeByFieldValue("Path", strArrPath(strCount))
                                Else
                                    trNode = trvExplorer.FindNodeByFieldValue("Path", trNode("Path") & "\" & strArrPath(strCount))
                                End If
                                ' If a level is not found, trNode is Nothing and this line throws.
                                ' The empty Catch below then leaves fnode Nothing, and nothing is
                                ' opened.
                                If trNode.FirstNode Is Nothing Then
                                    clsTree.FillFolder(trNode)
                                End If
                            Next
                            fnode = trvExplorer.FindNodeByFieldValue("Path", strpth)
                        Catch ex As Exception

                        End Try
                    End If
                    If Not fnode Is Nothing Then
                        trvExplorer.SetFocusedNode(fnode)
                        ' Reuses an existing tab for the path when selectTabPage reports one.
                        ' Otherwise the last tab page is used.
                        If selectTabPage(strpth) = False Then
                            tcMain.SelectedTabPage = tcMain.TabPages.Item(tcMain.TabPages.Count - 1)
                        End If
                        setModuleContext("Explorer")
                        FillTabPage()
                    End If
                End If
            Else
                ' Unlike the search branch, this branch does not call selectTabPage. It always
                ' selects the last tab page.
                FindNodeTreeview()
                tcMain.SelectedTabPage = tcMain.TabPages.Item(tcMain.TabPages.Count - 1)
                FillTabPage()
            End If
            ' Runs in both branches, so the menus match whichever tree node is focused now.
            MenuOnKeyUp(trvExplorer.FocusedNode, "E")
        Catch Exp As Exception
            WriteLog(Exp.ToString())
            If Show_Error Then MsgBox(Exp.ToString)
        End Try
    End Sub
#End Region
#End Region
#Region "NewCabinetFolder"
    ''' <summary>
    ''' Forwards the vault form's event to NewCabinetFolder with False as the third argument. Errors
    ''' here are shown when Show_Error is set, but they are not logged.
    ''' </summary>
    Private Sub frmOpVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOpVault.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, False)
        Catch ex As Exception
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Menu Status on Key Handler Up"


    ''' <summary>
    ''' Disables the Properties item for nodes tagged "DV". Nothing in this handler enables it again
    ''' for other nodes.
    ''' </summary>
    Private Sub PopupTreeList_Popup(ByVal sender As [Object], ByVal e As System.EventArgs) Handles PopupTreeList.Popup
        Try
            If trvExplorer.FocusedNode.Tag = "DV" Then
                popPropertiesTree.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "GridSelectionMenu"
    ''' <summary>
    ''' Sets menu state from the grid selection. Rows with no ID switch to the "DD" menu. During the
    ''' loop, strType and strCheckOut collect values across all selected rows, and the final block
    ''' picks a menu call based on the tab kind and on blnRight.
    ''' </summary>
    Public Sub GridSelectionMenu(Optional ByVal blnRight As Boolean = False, Optional ByVal strMod As String = "E", Optional ByVal strVer As String = "N", Optional ByVal blnEMRow As Boolean = False)
        Try

            ' No grid menu update is made while strModule is "Task".
            If strModule = "Task" Then Exit Sub
            Dim strSelect As String
            Dim intRow As Integer
            Dim strCheckOut As String
            Dim strType As String
            If gvActiveView.SelectedRowsCount > 1 Then
                strSelect = "M"
            Else
                strSelect = "S"
            End If
            ' In search mode, while blnSaveSearch is False, Save Search is enabled only if the
            ' selected tab holds controls and blnSearchThread is True.
            If strMod = "S" Then
                If blnSaveSearch = False Then
                    If objMain.tcMain.SelectedTabPage.Controls.Count > 0 AndAlso blnSearchThread = True Then
                        tbtnSaveSearch.Enabled = True

                    Else
                        tbtnSaveSearch.Enabled = False
                    End If
                End If
            End If
            ' A focused row whose ID is DBNull, with nothing selected, gets the "DD" menu unless
            ' blnEMRow asks to keep the normal handling.
            If gvActiveView.SelectedRowsCount = 0 AndAlso gvActiveView.GetFocusedRowCellValue("ID") Is DBNull.Value Then
                If strSelect = "S" AndAlso blnEMRow = False Then
                    MenuEnableDisable("DD", "S", "0", "0", "G", "E", "N")
                    Exit Sub
                End If
            End If
            If gvActiveView.SelectedRowsCount > 0 Then
                If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows()(0), "ID") Is DBNull.Value Then
                    If strSelect = "S" AndAlso blnEMRow = False Then
                        MenuEnableDisable("DD", "S", "0", "0", "G", "E", "N")
                        Exit Sub
                    End If
                End If
            End If
            If gvActiveView.GetSelectedRows() IsNot Nothing Then
                ' After the loop, intRow holds the last selected row. The LinkTo, ID and Name
                ' checks below read that row.
                For Each rowIndex As Integer In gvActiveView.GetSelectedRows()
                    intRow = rowIndex
                    ' An ID of Nothing ends the method at once, and no menu call is made.
                    If gvActiveView.GetRowCellValue(intRow, "ID") Is Nothing Then
                        Exit Sub
                    End If
                    If gvActiveView.GetRowCellValue(intRow, "ID").ToString <> "" Then
                        ' Substring(0, 2) throws for IDs shorter than two characters. The outer
                        ' Catch logs it. A "DR" row sets its menu right away and does not change
                        ' strType, so if only DR rows are selected, the final block is skipped.
                        If gvActiveView.GetRowCellValue(intRow, "ID").ToString.Substring(0, 2) = "DR" Then
                            If blnRight = False Then
                                MenuEnableDisable("DV", strSelect, 5, "0", "G", "E", "N")
                            Else
                                MenuEnableDisableGrid("DR", strSelect, 0, "0", , "N")
                            End If
                        End If
                        If Not gvActiveView.GetRowCellValue(intRow, "ID") Is DBNull.Value Then
                            If gvActiveView.GetRowCellValue(intRow, "ID").ToString.Substring(0, 2) = "FD" Then
                                ' strType becomes "FD" or "FL" while all rows agree. It becomes
                                ' "MF" once folders and files are mixed.
                                If strType = Nothing OrElse strType = "FD" Then
                                    strType = "FD"
                                ElseIf strType = "FL" Then
                                    strType = "MF"
                                End If
                                ' strCheckOut is a small state machine over the rows: 0 = none
                                ' checked out, 1 = all by this user, 2 = all by others, 3 = a mix
                                ' of none and this user, 4 = any mix that includes others. Once it
                                ' reaches 4 it stays 4. Example: rows (free, mine) give 0 and then
                                ' 3; rows (mine, other's) give 1 and then 4.
                                If gvActiveView.GetRowCellValue(intRow, "Check Out").ToString = "" Then
                                    If strCheckOut Is Nothing OrElse strCheckOut = "0" Then
                                        strCheckOut = 0
                                    ElseIf strCheckOut = "1" Then
                                        strCheckOut = 3
                                    ElseIf strCheckOut = "2" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut = "3" Then
                                        strCheckOut = 3
                                    End If
                                ElseIf gvActiveView.GetRowCellValue(intRow, "Check Out").ToString = strUserId Then
                                    If strCheckOut = "0" Then
                                        strCheckOut = 3
                                    ElseIf strCheckOut Is Nothing OrElse strCheckOut = "1" Then
                                        strCheckOut = 1
                                    ElseIf strCheckOut = "2" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut = "3" Then
                                        strCheckOut = 3
                                    End If
                                Else
                                    If strCheckOut = "0" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut = "1" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut Is Nothing OrElse strCheckOut = "2" Then
                                        strCheckOut = 2
                                    ElseIf strCheckOut = "3" Then
                                        strCheckOut = 4
                                    End If
                                End If
                            ElseIf gvActiveView.GetRowCellValue(intRow, "ID").ToString.Substring(0, 2) = "FL" Then
                                ' File rows apply the same type merge and the same check-out
                                ' transitions as folder rows.
                                If strType = Nothing OrElse strType = "FL" Then
                                    strType = "FL"
                                ElseIf strType = "FD" Then
                                    strType = "MF"
                                End If
                                If gvActiveView.GetRowCellValue(intRow, "Check Out").ToString = "" Then
                                    If strCheckOut Is Nothing OrElse strCheckOut = "0" Then
                                        strCheckOut = 0
                                    ElseIf strCheckOut = "1" Then
                                        strCheckOut = 3
                                    ElseIf strCheckOut = "2" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut = "3" Then
                                        strCheckOut = 3
                                    End If
                                ElseIf gvActiveView.GetRowCellValue(intRow, "Check Out").ToString = strUserId Then
                                    If strCheckOut = "0" Then
                                        strCheckOut = 3
                                    ElseIf strCheckOut Is Nothing OrElse strCheckOut = "1" Then
                                        strCheckOut = 1
                                    ElseIf strCheckOut = "2" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut = "3" Then
                                        strCheckOut = 3
                                    End If
                                Else
                                    If strCheckOut = "0" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut = "1" Then
                                        strCheckOut = 4
                                    ElseIf strCheckOut Is Nothing OrElse strCheckOut = "2" Then
                                        strCheckOut = 2
                                    ElseIf strCheckOut = "3" Then
                                        strCheckOut = 4
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            ' Three cases: a left click outside a search tab, a left click in a search tab, and a
            ' right click (blnRight).
            If Not strType Is Nothing Then
                If Not blnRight And tcMain.SelectedTabPage.Tag <> "<Search>" Then
                    ' A focused tree node tagged "DV" overrides the grid state with a fixed "DV"
                    ' menu.
                    If trvExplorer.FocusedNode.Tag = "DV" And tcMain.SelectedTabPage.Tag <> "<Search>" Then
                        MenuEnableDisable("DV", "S", "5", "0", "T", "E", "N")
                    ElseIf strSelect = "S" And strType = "FL" And Not gvActiveView.GetRowCellValue(intRow, "LinkTo").ToString = "" Then
                        MenuEnableDisable(strType, strSelect, strCheckOut, 1, "G", "E", "N")
                    Else
                        MenuEnableDisable(strType, strSelect, strCheckOut, "0", "G", "E", "N")
                    End If
                ElseIf Not blnRight And tcMain.SelectedTabPage.Tag = "<Search>" Then
                    If strSelect = "S" And strType = "FL" And Not gvActiveView.GetRowCellValue(intRow, "LinkTo").ToString = "" Then
                        MenuEnableDisable(strType, strSelect, strCheckOut, 1, "G", "S", "N")
                    ElseIf gvActiveView.GetRowCellValue(intRow, "ID").ToString.Length > 10 Then
                        MenuEnableDisable(strType, strSelect, strCheckOut, "0", "G", "S", "V")
                    Else
                        MenuEnableDisable(strType, strSelect, strCheckOut, "0", "G", "S", "N")
                    End If
                Else
                    If strSelect = "S" And strType = "FL" And Not gvActiveView.GetRowCellValue(intRow, "LinkTo").ToString = "" Then
                        ' The right-click variant also passes the extension of the row's Name. For
                        ' example, "report.pdf" gives ".pdf".
                        MenuEnableDisableGrid(strType, strSelect, strCheckOut, 1, System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intRow, "Name").ToString), "N")
                    ElseIf gvActiveView.GetRowCellValue(intRow, "ID").ToString.Length > 10 Then
                        MenuEnableDisableGrid(strType, strSelect, strCheckOut, "0", System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intRow, "Name").ToString), "V")
                    Else
                        MenuEnableDisableGrid(strType, strSelect, strCheckOut, "0", System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(intRow, "Name").ToString), "N")
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region "cmdStop_Click"
    Private Sub pnlButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlButton.Resize
        ' Centers the Stop button. For example, a panel 200 wide and a button 80 wide give Left =
        ' 60.
        cmdStop.Left = (pnlButton.Width - cmdStop.Width) / 2
    End Sub

    ''' <summary>
    ''' Sets blnSearchThread and swaps the search panel for the picture panel. Any exception is
    ''' ignored.
    ''' </summary>
    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStop.Click
        Try
            blnSearchThread = True
            pnlPicture.Visible = True
            pnlsearch.Visible = False
        Catch ex As Exception
        End Try
    End Sub
#End Region


#Region " Code added for Grid and Explorer "



#End Region

#Region " Save Search "

#End Region
#Region " Code Added for relationship "


#End Region
#Region "Email As Attachment"
    Private Sub popEmailasAttchment_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuEmail.ItemClick, popEmailasAttchment.ItemClick

        Dim strDirName As String, strFilePath As String
        Dim objFrmProgress As frmProgress
        Dim arrSelectedRows() As Integer
        Try
            'Export the selected records files to Temp folder. 
            strDirName = System.IO.Path.GetTempPath & "Melranex\Email"
            ' The folder is deleted and created again so that it holds only this run's exports.
            ' The Outlook fallback attaches every file found in it.
            If System.IO.Directory.Exists(strDirName) Then
                System.IO.Directory.Delete(strDirName, True)
                System.IO.Directory.CreateDirectory(strDirName)
            Else
                System.IO.Directory.CreateDirectory(strDirName)
            End If
            Dim objDir As New System.IO.DirectoryInfo(strDirName)
            objDir.Attributes = System.IO.FileAttributes.Normal
            Dim objFiles As IO.FileInfo() = objDir.GetFiles, strCount As Integer
            For strCount = 0 To objFiles.Length - 1
                objFiles(strCount).Delete()
            Next
            ' Exiting here still runs Finally. There the session check sees no session and the
            ' progress form is Nothing.
            arrSelectedRows = gvActiveView.GetSelectedRows()
            ' This check runs before the progress form is created.
            If arrSelectedRows Is Nothing OrElse arrSelectedRows.Length = 0 Then
                XtraMessageBox.Show("There are no rows selected")
                Exit Sub
            End If
            objFrmProgress = New frmProgress(False)
            objFrmProgress.Owner = Me
            objFrmProgress.lblMsg.Text = "Exporting..."
            ' The maximum is the number of selected rows, but the bar only advances for rows that
            ' pass the ID check below.
            objFrmProgress.pbcFile.Properties.Maximum = arrSelectedRows.Length
            objFrmProgress.Show()
            Dim blnNotSend As Boolean

            Try
                With AxMAPISession1
                    ' If sign-on fails, the error is logged and shown, and the method exits.
                    ' Finally still runs.
                    .SignOn()
                    Application.DoEvents()
                End With
            Catch ex As Exception
                WriteLog(ex.ToString)
                If Show_Error Then MsgBox(ex.ToString)
                XtraMessageBox.Show(ex.Message, "Email As Attachement")
                Exit Sub
            End Try

            ' The message is composed on the signed-on session before any attachment is set.
            With AxMAPIMessages1
                .SessionID = AxMAPISession1.SessionID
                .Compose()
            End With
            objclsFile = New clsFile
            For Int32Count As Integer = 0 To arrSelectedRows.Length - 1
                blnNotSend = False
                ' Skips negative row handles and rows with a DBNull ID.
                If arrSelectedRows(Int32Count) >= 0 AndAlso gvActiveView.GetRowCellValue(arrSelectedRows(Int32Count), "ID") IsNot DBNull.Value Then
                    ' The path from GetPath is split on ">". Element 1 supplies the file name,
                    ' then the array is cut to element 0 for clsFile.Export. If GetPath gave
                    ' "A>B\c.txt", the attachment would be the temp folder's "c.txt", and Export
                    ' would receive {"A"}.
                    Dim strArrPath() As String = GetPath(gvActiveView.GetDataRow(arrSelectedRows(Int32Count)).Item("ID"), "N").Split(">")
                    AxMAPIMessages1.AttachmentIndex = Int32Count
                    ' Under a root tagged "LC", nothing is exported; the grid row's own Path is
                    ' attached directly.
                    If trvExplorer.FocusedNode.RootNode.Tag <> "LC" Then
                        strFilePath = strDirName & "\" & IO.Path.GetFileName(strArrPath(1))
                        ReDim Preserve strArrPath(0)
                        clsFile.Export(strArrPath, strDirName, True)
                        AxMAPIMessages1.AttachmentPathName = strFilePath
                    Else
                        AxMAPIMessages1.AttachmentPathName = gvActiveView.GetRowCellValue(arrSelectedRows(Int32Count), "Path")
                    End If
                    objFrmProgress.pbcFile.Increment(1)
                    objFrmProgress.pbcFile.Update()

                End If
            Next
            objFrmProgress.Close()
            ' The progress form is closed before Send(True), which shows the mail dialog to the
            ' user.
            AxMAPIMessages1.Send(True)
        Catch NotSend As Exception
            ' Error number 5 is rethrown to the caller after Finally runs, so it is not logged
            ' here.
            If Err.Number = 5 Then
                Throw NotSend
            End If

            ' Only these two MAPI error numbers fall back to Outlook. Every other error except 5
            ' and a cancelled compose dialog (32001) is reported to the user.
            Select Case Err.Number

                Case 32011, 32002
                    Dim objOutlook As Outlook.Application
                    Try
                        ' If Outlook cannot be created, message A153 is shown and the method
                        ' exits. This exit skips the log call below.
                        objOutlook = New Outlook.ApplicationClass
                    Catch
                        XtraMessageBox.Show(Message("A153"), "Email As Attachement")
                        Exit Sub
                    End Try
                    Dim objMailItem As Outlook.MailItem
                    ' Builds a new mail item, attaches every file in the export folder and shows
                    ' it for the user to finish.
                    objMailItem = objOutlook.CreateItem(Outlook.OlItemType.olMailItem)
                    Dim objDirInfo As New System.IO.DirectoryInfo(strDirName), objFiles As IO.FileInfo() = objDirInfo.GetFiles
                    For int32Count As Integer = 0 To objFiles.Length - 1
                        objMailItem.Attachments.Add(objFiles(int32Count).FullName)
                    Next
                    objMailItem.Display()
                Case 32001
                Case Else
                    XtraMessageBox.Show(NotSend.Message, "Email As Attachement")
            End Select
            ' Every error that is not rethrown and does not fail at Outlook creation ends up in
            ' the log, including a cancelled compose.
            WriteLog(NotSend.ToString())
        Finally
            ' Signs off only when a session was opened, so exits before a successful SignOn are
            ' handled too.
            If AxMAPISession1.SessionID <> 0 Then
                AxMAPISession1.SignOff()
            End If
            optimizeMemory()
            ' Covers the exits that happen after the progress form was created. The form is closed
            ' here even if it was already closed, and then disposed.
            If Not (objFrmProgress Is Nothing) Then
                objFrmProgress.Close()
                objFrmProgress.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
