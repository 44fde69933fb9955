' Handles main-window actions: filing or unfiling the focused task, drawing the task tree, raising
' due reminders on a timer, scanning pages into a folder, opening the recycle bin and updating its
' icon, and closing tabs and setting their icons. The tab control tcMain is the shared state. A
' Tag beginning with "<" marks a special tab (task lists, search), and any other Tag marks a
' folder tab. The explorer tree's focused node supplies paths, rights and icons. Every handler
' catches its own exceptions, writes them with WriteLog, and shows them only when show_error is
' set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Threading
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports GalbeRio.ModMain
Imports Microsoft.SqlServer.Management.Smo

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Files or unfiles the focused task. The direction comes from the SimpleButtons on the
    ''' selected tab: a button captioned "Filed Tasks" sets status F and logs FileTask. Any other
    ''' SimpleButton sets status C and logs unFileTask. The status and event calls therefore run
    ''' once per SimpleButton found on the tab.
    ''' </summary>
    Private Sub tbtnFileTask_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFileTask.ItemClick, miFileTask.ItemClick
        Dim objtask As clsTaskManipulation
        Try
            Dim dt As DataTable
            Dim ctl As Control
            For Each ctl In tcMain.SelectedTabPage.Controls
                If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
                    dt = DirectCast(ctl, DevExpress.XtraGrid.GridControl).DataSource
                End If
            Next
            strTaskId = objMain.gvActiveView.GetFocusedRowCellValue("TASKID")
            objtask = New clsTaskManipulation(Nothing, Nothing)

            For Each c As Control In tcMain.SelectedTabPage.Controls
                If TypeOf c Is SimpleButton Then
                    If c.Text = "Filed Tasks" Then
                        objtask.setstatus("F"c)
                        ' Task ids starting with "TK" only get the status change and record no
                        ' system event.
                        If Not strTaskId.StartsWith("TK") Then
                            If gvActiveView.RowCount > 0 Then
                                ' The last event argument names the other party. When the current
                                ' user owns the row, the row's USERID is passed; otherwise its
                                ' OWNERID is passed.
                                If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                                    AddSystemTaskEvent(SystemTaskEvent.FileTask, strTaskId, objMain.gvActiveView.GetFocusedRowCellValue("STATUS"), "", "", "", "D", "", "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString)

                                Else
                                    AddSystemTaskEvent(SystemTaskEvent.FileTask, strTaskId, objMain.gvActiveView.GetFocusedRowCellValue("STATUS"), "", "", "", "D", "", "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString)

                                End If
                            End If
                        End If
                    Else
                        objtask.setstatus("C"c)
                        If Not strTaskId.StartsWith("TK") Then
                            If gvActiveView.RowCount > 0 Then
                                If strUserId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString Then
                                    AddSystemTaskEvent(SystemTaskEvent.unFileTask, strTaskId, objMain.gvActiveView.GetFocusedRowCellValue("STATUS"), "", "", "", "D", "", "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "USERID").ToString)

                                Else
                                    AddSystemTaskEvent(SystemTaskEvent.unFileTask, strTaskId, objMain.gvActiveView.GetFocusedRowCellValue("STATUS"), "", "", "", "D", "", "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID").ToString)

                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' Once the view is empty, every toolbar item tagged "Task" is disabled except
            ' tbtnNewTask, so creating a task remains the only task action.
            If gvActiveView.RowCount = 0 Then
                For Each cc As BarItemLink In tbMain.ItemLinks
                    If cc.Item.Tag = "Task" And cc.Item.Name <> "tbtnNewTask" Then
                        cc.Item.Enabled = False
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            objtask = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Draws every task tree cell itself, because e.Handled is set at the end for all nodes. The
    ''' focused node gets a focus rectangle and then a RoyalBlue fill over its bounds. Only the root
    ''' node at index 2 gets content: image 12 at 42x42, placed 5 px below the cell top, and the
    ''' caption "Personal", offset 40 px right and 15 px down. Other nodes show nothing beyond the
    ''' focus fill.
    ''' </summary>
    Private Sub trvTask_CustomDrawNodeCell(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles trvTask.CustomDrawNodeCell
        Dim ft As New Font(e.Appearance.Font.FontFamily, 7, FontStyle.Regular, GraphicsUnit.Point)
        Try
            If e.Node Is trvTask.FocusedNode Then
                DevExpress.Utils.Paint.XPaint.Graphics.DrawFocusRectangle(e.Graphics, e.Bounds, SystemColors.WindowText, e.Appearance.BackColor)
                e.Graphics.FillRectangle(Brushes.RoyalBlue, e.Bounds)
            End If
            If e.Node Is trvTask.Nodes(2) Then
                e.Graphics.DrawImage(imglstTaskActions.Images(12), New Rectangle(e.Bounds.X, e.Bounds.Y + 5, 42, 42))
                If e.Node Is trvTask.FocusedNode Then
                    ' The caption is white on the blue focus fill and black otherwise, so it stays
                    ' readable.
                    e.Graphics.DrawString("Personal", e.Appearance.Font, Brushes.White, e.Bounds.X + 40, e.Bounds.Y + 15)
                Else
                    e.Graphics.DrawString("Personal", e.Appearance.Font, Brushes.Black, e.Bounds.X + 40, e.Bounds.Y + 15)
                End If
            End If


            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each tick. It records the tick time and refreshes ShowHiddenFolder from the Explorer
    ''' "Hidden" setting under HKCU. It then scans a copy of dtPersonalTask and opens a frmReminder
    ''' for each row whose reminder falls in the current minute. Looping over the copy keeps the row
    ''' loop independent of any change made to the shared table while reminder forms open.
    ''' </summary>
    Private Sub tmrReminder_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReminder.Tick
        timeLastTimerReminderTick = FormatDateTime(Now, DateFormat.ShortTime)
        Dim dt As New DataTable
        Try
            Using keyAdvanced As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Advanced")
                ShowHiddenFolder = keyAdvanced.GetValue("Hidden")
            End Using
            dt = dtPersonalTask.Copy
            With dt
                For R As Integer = 0 To .Rows.Count - 1
                    If Not .Rows(R).Item("reminderdate") Is DBNull.Value Then
                        ' The match is exact to the minute. A row with remindertime "09:05" fires
                        ' on any tick between 09:05:00 and 09:05:59, so a tick must land inside
                        ' that minute for the reminder to show.
                        If .Rows(R).Item("reminderdate") = Today() And Trim(.Rows(R).Item("remindertime")) = Format(Now, "HH:mm") Then
                            ' A null duedate is passed to the reminder as Nothing; any other value
                            ' is converted with CDate.
                            If .Rows(R).Item("duedate") Is DBNull.Value Then
                                ' Ids prefixed "TR" or "RS" also pass memberid and membername, and
                                ' all other ids pass Nothing for both. Substring throws on an id
                                ' shorter than two characters, and the outer Catch then ends the
                                ' scan for the remaining rows.
                                If (.Rows(R).Item("taskid").ToString.Substring(0, 2) = "TR") Or (.Rows(R).Item("taskid").ToString.Substring(0, 2) = "RS") Then
                                    Dim objfrmReminder As New frmReminder(.Rows(R).Item("taskid"), .Rows(R).Item("tasktitle"), Nothing, .Rows(R).Item("memberid"), .Rows(R).Item("membername"))
                                    objfrmReminder.Show()
                                Else
                                    Dim objfrmReminder As New frmReminder(.Rows(R).Item("taskid"), .Rows(R).Item("tasktitle"), Nothing, Nothing, Nothing)
                                    objfrmReminder.Show()
                                End If

                            Else
                                If (.Rows(R).Item("taskid").ToString.Substring(0, 2) = "TR") Or (.Rows(R).Item("taskid").ToString.Substring(0, 2) = "RS") Then
                                    Dim objfrmReminder As New frmReminder(.Rows(R).Item("taskid"), .Rows(R).Item("tasktitle"), CDate(.Rows(R).Item("duedate")), .Rows(R).Item("memberid"), .Rows(R).Item("membername"))
                                    objfrmReminder.Show()
                                Else
                                    Dim objfrmReminder As New frmReminder(.Rows(R).Item("taskid"), .Rows(R).Item("tasktitle"), CDate(.Rows(R).Item("duedate")), Nothing, Nothing)
                                    objfrmReminder.Show()
                                End If
                            End If
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the scanner for the focused explorer node. The node must still exist and the user must
    ''' hold the NEWFILE right on it; otherwise a warning is shown.
    ''' </summary>
    Private Sub tbtnScan_ItemClick(ByVal snder As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnScan.ItemClick, mnuScanDocs.ItemClick, popScanDocsGridBlank.ItemClick
        Try
            Dim strFolderPath, strPath As String
            strFolderPath = trvExplorer.FocusedNode.Item(trvExplorer.Columns.Item("Path")).ToString

            Dim objNode As TreeListNode
            objNode = trvExplorer.FocusedNode
            ' The existence check uses only the last path segment, so "C:\Data\Invoices" is
            ' checked as "Invoices".
            If IsFileFolderExist(strFolderPath.Substring(strFolderPath.LastIndexOf("\") + 1)) Then
                If FileFolderRight(trvExplorer.FocusedNode.Item("SEID"), trvExplorer.FocusedNode.Item("OWNERID"), MainModule.RIGHT.NEWFILE, Nothing, Nothing) Then
                    Dim objfrmScanner As frmgdpict_scanner

                    ' The first two characters of the node Tag choose the target. A drawer ("DR")
                    ' uses the node's own Path and Folder. A folder ("FD") is resolved through
                    ' GetPath. For any other prefix objfrmScanner stays Nothing, ShowDialog
                    ' throws, and the exception is logged.
                    Dim strTabPageType As String = Mid(objNode.Tag, 1, 2)
                    If strTabPageType = "DR" Then 'drawer
                        objfrmScanner = New frmgdpict_scanner(objNode.Item("Path"), objNode.Item("Folder"), False, "")

                    ElseIf strTabPageType = "FD" Then 'folder
                        strPath = GetPath(objNode.Tag, "N")
                        Dim strArr As String()
                        ' GetPath returns "path>folder". A leading "False" means the folder could
                        ' not be resolved, and the scan is abandoned silently.
                        strArr = strPath.Split(">"c)
                        If strArr(0) = "False" Then
                            Exit Sub
                        End If
                        ' When the child tab control sits on the selected tab, its selected page
                        ' Tag is handed to the scanner; otherwise an empty string is passed.
                        If tcmain.SelectedTabPage.Contains(tcChild) Then
                            objfrmScanner = New frmgdpict_scanner(strArr(0), strArr(1), False, tcChild.SelectedTabPage.Tag.ToString)
                        Else
                            objfrmScanner = New frmgdpict_scanner(strArr(0), strArr(1), False, "")
                        End If
                    End If
                    objfrmScanner.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed explicitly here.
                    objfrmScanner.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Else
                XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the recycle bin modally, since items may have been restored meanwhile. It then
    ''' refreshes the focused explorer branch, using RefreshLocalComputer under the "LC" root and
    ''' RefreshTree elsewhere. Tab contents are reloaded unless the current module is "Task".
    ''' </summary>
    Private Sub tbtnRecycleBin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRecycleBin.ItemClick, mnuRecyclebin.ItemClick
        Dim objfrmrecycleBin As New frmRecyclebin
        Try
            objfrmrecycleBin.ShowDialog()

            If trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                RefreshLocalComputer(trvExplorer.FocusedNode)
            Else
                RefreshTree(trvExplorer.FocusedNode)
            End If

            If strModule <> "Task" Then
                FillTabPage()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the selected tab. The last page in the collection is never closed, because its branch
    ''' is empty. MRU events are locked while the list is cleared, and they are unlocked on both the
    ''' early exit and the normal path.
    ''' </summary>
    Private Sub tcMain_CloseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tcmain.CloseButtonClick
        Dim strTabPageCount As Byte
        Try
            mruSrchFldr.Properties.LockEvents()
            mruSrchFldr.Properties.Items.Clear()

            If tcmain.SelectedTabPage Is tcmain.TabPages(tcmain.TabPages.Count - 1) Then
            Else
                ' A folder tab cannot be closed if it is the only folder tab left. Special "<...>"
                ' tabs are excluded from the count.
                If tcmain.SelectedTabPage.Tag.ToString.StartsWith("<") = False Then
                    For Each xTabPage As DevExpress.XtraTab.XtraTabPage In tcmain.TabPages
                        If xTabPage.Tag.ToString.StartsWith("<") = False Then
                            strTabPageCount = strTabPageCount + 1
                        End If
                    Next
                    If strTabPageCount = 1 Then
                        mruSrchFldr.Properties.UnLockEvents()
                        Exit Sub
                    End If
                End If

                Dim index As Short = tcmain.SelectedTabPageIndex
                ' Folder tabs drop their hashtable entry, keyed by the file-name part of the Tag,
                ' so "C:\x\Reports" is removed as "Reports".
                If tcmain.SelectedTabPage.Tag.ToString.IndexOf("<") < 0 Then
                    RemoveHashTable(System.IO.Path.GetFileName(tcmain.SelectedTabPage.Tag.ToString))
                End If
                ' Closing the search tab sets blnSearchThread and disables saving the search.
                ' Closing any other tab releases the displayed picture instead.
                If tcmain.SelectedTabPage.Tag = "<Search>" Then
                    If blnSearchThread = False Then
                        blnSearchThread = True
                    End If
                    blnSaveSearchEnable = False
                Else
                    DisposePicture()
                End If

                'Erase the folder and content from imagingcache folder 
                Dim strPath As String
                Try
                    ' The cache folder is named after the last 10 characters of the tab Tag, so a
                    ' Tag ending in "ABCDEFGHIJ" maps to the temp folder Melranex\ABCDEFGHIJ. Tags
                    ' shorter than 10 characters make Substring throw, and the empty Catch below
                    ' lets the tab still close.
                    strPath = System.IO.Path.GetTempPath() + "\Melranex\" + tcmain.SelectedTabPage.Tag.ToString.Substring(tcmain.SelectedTabPage.Tag.ToString.Length - 10, 10)
                    If IO.Directory.Exists(strPath) Then
                        DeleteFolder(strPath)
                    End If
                Catch ex As Exception
                End Try

                tcmain.TabPages.Remove(tcmain.SelectedTabPage)
                ' After removal, selection moves to the page just left of the one closed.
                tcmain.SelectedTabPageIndex = index - 1
            End If
            mruSrchFldr.Properties.UnLockEvents()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the recycle bin glyph to image 6 when anything deleted is pending, or image 5 when
    ''' nothing is. Deleted folders (folderdeleteflag Y or Z with selfdeleteflag Y) are counted
    ''' first, and deleted files are queried only when no folders are found. Admins count every
    ''' entry. Other users count only rows whose deleteby matches their id, with single quotes
    ''' doubled so an id such as ab'c becomes 'ab''c' in the SQL literal.
    ''' </summary>
    Public Sub SetRecyclebinIcon()
        Try
            Dim strAssemblyName As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name.ToString
            Dim intItemCount, intFolderCount As Short
            Dim strQuery As String
            If blnIsAdmin Then
                strQuery = "select count(*) from folderstructure where (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y'"
            Else
                strQuery = "select count(*) from folderstructure where (folderdeleteflag='Y' or folderdeleteflag='Z') and selfdeleteflag='Y' and deleteby='" & Replace(strUserId, "'", "''") & "'"
            End If

            intFolderCount = objDB.cmdExecuteScalar(strQuery, False)
            If intFolderCount > 0 Then
                tbtnRecycleBin.Glyph = imglstcardview.Images(6)
            Else
                If blnIsAdmin Then
                    strQuery = "select count(*) from container where filedeleteflag='Y' and selfdeleteflag='Y'"
                Else
                    strQuery = "select count(*) from container where filedeleteflag='Y' and selfdeleteflag='Y' and deleteby='" & Replace(strUserId, "'", "''") & "'"
                End If

                intItemCount = objDB.cmdExecuteScalar(strQuery, False)
                If intItemCount > 0 Then
                    tbtnRecycleBin.Glyph = imglstcardview.Images(6)
                Else
                    tbtnRecycleBin.Glyph = imglstcardview.Images(5)
                End If
            End If

            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any mouse press in the explorer tree clears blnClickOnGrid.
    ''' </summary>
    Private Sub trvExplorer_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvExplorer.MouseDown
        Try
            blnClickOnGrid = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every tab whose Tag contains strFolderID anywhere, so tabs whose Tag holds the id as
    ''' part of a longer path also close. The loop walks a ToList snapshot, because removing pages
    ''' from the live collection during For Each would break the enumeration.
    ''' </summary>
    Private Sub closetab(ByVal strFolderID As String)
        Try
            'Close all tab pages related to Deleted folder
            Dim tbpage As DevExpress.XtraTab.XtraTabPage
            For Each tbpage In tcmain.TabPages.Cast(Of DevExpress.XtraTab.XtraTabPage)().ToList()
                If InStr(tbpage.Tag, strFolderID) > 0 Then
                    tcmain.TabPages.Remove(tbpage)
                End If
            Next

            Dim strTabPageCount As Byte

            For Each xTabPage As DevExpress.XtraTab.XtraTabPage In tcmain.TabPages
                If xTabPage.Tag.ToString.StartsWith("<") = False Then
                    strTabPageCount = strTabPageCount + 1
                End If
            Next
            ' When no folder tab survives, selection falls back to the last page and the Explorer
            ' context is restored. The tree refocuses root node 2 if the focused node was "DV", or
            ' node 0 if it was "LC". The tab page is then refilled.
            If strTabPageCount = 0 Then
                tcmain.SelectedTabPage = tcmain.TabPages(tcmain.TabPages.Count - 1)
                setModuleContext("Explorer")
                Select Case trvExplorer.FocusedNode.Tag
                    Case "DV"
                        trvExplorer.SetFocusedNode(trvExplorer.Nodes(2))
                    Case "LC"
                        trvExplorer.SetFocusedNode(trvExplorer.Nodes(0))
                End Select
                setModuleContext("Explorer")
                FillTabPage()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the selected tab's icon. The special tabs "&lt;Task In&gt;", "&lt;Task Out&gt;",
    ''' "&lt;Personal&gt;" and "&lt;Search&gt;" map to fixed images, and any other "&lt;...&gt;" Tag
    ''' keeps its current image. A folder tab copies the focused explorer node's StateImageIndex and
    ''' uses its own text as the tooltip.
    ''' </summary>
    Public Sub setTabPageImage()
        Try
            If tcMain.SelectedTabPage.Tag.ToString.StartsWith("<") Then
                Select Case tcMain.SelectedTabPage.Tag.ToString()
                    Case "<Task In>"
                        tcMain.SelectedTabPage.Image = imglstTaskAttributes.Images(6)
                    Case "<Task Out>"
                        tcMain.SelectedTabPage.Image = imglstTaskAttributes.Images(7)
                    Case "<Personal>"
                        tcMain.SelectedTabPage.Image = imglstTaskAttributes.Images(8)
                    Case "<Search>"
                        tcMain.SelectedTabPage.Image = imgMenu.Images(popSearchTree.ImageIndex)
                End Select
            Else
                ' blnRedrawTh is raised only around the image and tooltip assignment and lowered
                ' right after it.
                blnRedrawTh = True
                tcmain.SelectedTabPage.ImageIndex = trvExplorer.FocusedNode.StateImageIndex
                tcmain.SelectedTabPage.Tooltip = tcmain.SelectedTabPage.Text
                blnRedrawTh = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
