' These are frmMain's handlers for context-menu and toolbar commands: undo checkout, export, burn
' to CD/DVD, print, exit, create link, and refreshing the explorer tree. A refresh starts in
' mnuRefresh_ItemClick, which picks a branch from the focused root node's Tag. The "WF" branch
' goes through RefershWatchFolder into RefershServerWF, which calls addChildNodeWatchFolder to
' match child nodes against database rows and then recurses into expanded children. The handlers
' share form state such as blnClickOnGrid, preNode, bolnodeFA, blnThRefresh and gvActiveView.
' Every handler catches its own exceptions, logs them with WriteLog, and shows them only when
' show_error is set.
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Actions
Imports DevExpress.XtraPrinting
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTab
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports System.Collections.Generic
Imports GdPicture
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports Microsoft.Office.Interop
Imports DevExpress.XtraGrid.Columns
Imports GalbeRio.ModMain
Imports CRM_Link
Imports System.Configuration
Imports DevExpress.LookAndFeel
Imports DevExpress.SkinForm.Repository
Imports DevExpress.Utils



Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Melranex 4.0 Variable Declaration"

#End Region


#Region "Context Menu Operations 4.0:CHECKOUT OPERATION"
    Private Sub mnuUndoCheckout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuUndoCheckout.ItemClick
        Try
            ' UndoCheckOut returns a Boolean, and the tab page and cursor are refreshed only when
            ' it reports success.
            If clsFile.UndoCheckOut Then
                FillTabPage()
                DefaultCursorSB()
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
#End Region

#Region "Context Menu Operations 4.0:EXPORT OPERATION"
    Private Sub mnuFolder_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuFolder.ItemClick, popSendtoFolder.ItemClick
        Try

            ' The export form opens modally only after the folder dialog returns OK. Both forms
            ' are disposed and their fields cleared so the next click builds fresh instances.
            folDlg = New FolderBrowserDialog()
            If (folDlg.ShowDialog() = DialogResult.OK) Then
                objExport = New frmExport()
                objExport.ShowDialog()
                objExport.Dispose()
                objExport = Nothing
            End If
            folDlg.Dispose()
            folDlg = Nothing
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        Finally

            ' Runs whether or not the export failed: when the menu was opened from the tree rather
            ' than the grid, focus goes back to preNode.
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub
#End Region

#Region "Context Menu Operations 4.0:BURN TO CDDVD"
    Private Sub mnuBurnToCDDVD_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuBurnToCDDVD.ItemClick
        Try
            ' The same menu item serves the grid and the tree, and blnClickOnGrid picks the
            ' handler; sender and e pass through unchanged.
            If blnClickOnGrid = True Then
                popBurnCDGrid_ItemClick(sender, e)
            Else

                popBurnCDTree_ItemClick(sender, e)
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
#End Region

#Region "Tree Events 4.0"
    Private Sub trvSearch_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvSearch.FocusedNodeChanged
        Try
            ' Delete is enabled only when a node is focused, has a Tag and blnSearchThread is
            ' True. With no focused node, the two delete controls keep their previous state.
            If (Not trvSearch.FocusedNode Is Nothing) Then
                If Not trvSearch.FocusedNode.Tag Is Nothing And blnSearchThread Then
                    mnuDelete.Enabled = True
                    tbtnDelete.Enabled = True
                Else
                    mnuDelete.Enabled = False
                    tbtnDelete.Enabled = False
                End If
            End If
            ' Called on every focus change, whichever branch ran above.
            MenuOnKeyUp(Nothing, "F")
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
#End Region

#Region "Refresh Images under Image toolbar and refresh Tree 4.0"
    Private Sub mnuRefresh_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRefresh.ItemClick, popRefreshTree.ItemClick
        Try
            ' The search tab is never refreshed. Other tabs branch on the root Tag: "DV" reloads
            ' the whole root, "LC" reloads only the focused node, and "WF" reloads the root's
            ' first child.
            If tcmain.SelectedTabPage.Tag <> "<Search>" Then
                If trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                    RefreshTree(trvExplorer.FocusedNode.RootNode)
                    ' Only the last path segment is passed, so a Path of "C:\A\B" gives "B".
                    EditHashTable(System.IO.Path.GetFileName(trvExplorer.FocusedNode.Item("Path")), True)

                    ' blnThRefresh is raised only in thumbnail mode so that FillTabPage can see
                    ' it. It is cleared right after FillTabPage and again in Finally.
                    If blnthumbnail = True Then
                        blnThRefresh = True
                    End If

                ElseIf trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
                    RefreshLocalComputer(trvExplorer.FocusedNode)
                    EditHashTable(trvExplorer.FocusedNode.Item("Path"), True)
                ElseIf trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                    RefershWatchFolder(trvExplorer.FocusedNode.RootNode.Nodes(0))
                End If

                FillTabPage()
                blnThRefresh = False
                TxtCurrpage = ""
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        Finally
            ' Repeats the resets so an exception in FillTabPage cannot leave the flag raised or
            ' the page text set. Focus always returns to preNode.
            blnThRefresh = False
            TxtCurrpage = ""
            trvExplorer.SetFocusedNode(preNode)
        End Try
    End Sub
    Public Sub RefershWatchFolder(ByVal node As TreeListNode)
        Try
            ' For "SW" and "DW" nodes, and for others with Notes = 1, bolnodeFA is cleared so
            ' RefershServerWF reloads this node's own children. Notes = 0 uses the local refresh,
            ' and any other Notes value does nothing.
            If node.Tag = "SW" Then
                bolnodeFA = False
                RefershServerWF(node)
            ElseIf node.Tag = "DW" Then
                bolnodeFA = False
                RefershServerWF(node)

            Else
                If node("Notes") = 0 Then
                    RefreshLocalComputer(node)

                ElseIf node("Notes") = 1 Then
                    bolnodeFA = False
                    RefershServerWF(node)
                End If
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub

    Public Sub RefershServerWF(ByVal trvnode As TreeListNode)
        Try
            If bolnodeFA = False Then
                bolnodeFA = True
                addChildNodeWatchFolder(trvnode)
            End If
            ' Each child falls into one of three cases. With no loaded children it is only marked
            ' expandable. If collapsed but loaded, its children are dropped and reloaded lazily on
            ' the next expand. If expanded, it is refreshed in place, so recursion follows only
            ' the expanded branches.
            For Each dvchildnode As TreeListNode In trvnode.Nodes
                If dvchildnode.FirstNode Is Nothing Then
                    dvchildnode.HasChildren = True
                ElseIf dvchildnode.Expanded = False And Not dvchildnode.FirstNode Is Nothing Then
                    dvchildnode.Nodes.Clear()
                    dvchildnode.HasChildren = True
                ElseIf Not dvchildnode.FirstNode Is Nothing And dvchildnode.Expanded = True Then
                    If dvchildnode("Notes") = 0 Then
                        RefreshLocalComputer(dvchildnode)
                    Else
                        addChildNodeWatchFolder(dvchildnode)
                        RefershServerWF(dvchildnode)
                    End If
                End If
            Next
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub

    Private Sub addChildNodeWatchFolder(ByVal node As TreeListNode)
        Dim dsvault As DataSet = Nothing
        Try
            dsvault = New DataSet
            ' "SW" lists local watch folders (LOCAL_GLOBALWATCHFOLDER 0) on this computer, all
            ' users' for admins and only the current user's otherwise. "DW" lists global folders
            ' not marked deleted. Single quotes are doubled before each value is embedded in the
            ' SQL.
            If node.Tag.ToString.StartsWith("SW") Then
                If blnIsAdmin Then
                    dsvault = objDB.cmdDataset("SELECT WFID AS ID,FOLDERNAME AS FOLDERNAME,FOLDERPATH AS PATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 0 & " and ComputerName = '" & Replace(strComputerName, "'", "''") & "' order by FOLDERNAME")
                Else
                    dsvault = objDB.cmdDataset("SELECT WFID AS ID,FOLDERNAME AS FOLDERNAME,FOLDERPATH AS PATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE USERID = '" & Replace(strUserId.ToString, "'", "''") & "' AND LOCAL_GLOBALWATCHFOLDER = " & 0 & " and ComputerName = '" & Replace(strComputerName, "'", "''") & "' order by FOLDERNAME")
                End If
            ElseIf node.Tag.ToString.StartsWith("DW") Then
                If blnIsAdmin Then
                    dsvault = objDB.cmdDataset("SELECT WFID  AS ID,FOLDERNAME AS FOLDERNAME,FOLDERPATH AS PATH,INCLUDESUBFOL FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 1 & " and WF_DELETED_MARKED='FALSE' Order by FOLDERNAME")
                Else
                    ' Non-admins see a global folder only if a security row names them or one of
                    ' their groups. DISTINCT removes duplicates when both match.
                    dsvault = objDB.cmdDataset("select distinct(wf.WFID) as ID,wf.FOLDERNAME as FOLDERNAME,wf.FOLDERPATH AS PATH,WF.INCLUDESUBFOL from watchfolder wf join watchfoldersecurity wfs on wfs.wfid=wf.wfid where wf.LOCAL_GLOBALWATCHFOLDER = 1 and wf.WF_DELETED_MARKED='FALSE' and (wfs.userid='" & Replace(strUserId, "'", "''") & "' or  wfs.userid in(select groupid from usergroup where userid='" & Replace(strUserId, "'", "''") & "'))")
                End If

            ElseIf node("Notes") = 1 Then
                ' Other nodes with Notes = 1 get the 'WD' rows whose FOLDERHEADER is the FFID of
                ' the row matching this node's name (column 0) and path (column 1).
                dsvault = objDB.cmdDataset("SELECT FFID AS ID, FOLDERHEADER, FFNAME AS FOLDERNAME, PHYSICALPATH AS PATH FROM WATCHFILEFOLDERSTRUCTURE WHERE  FFID LIKE 'WD%' AND (FOLDERHEADER =  " & _
     "(SELECT FFID FROM WATCHFILEFOLDERSTRUCTURE AS WATCHFILEFOLDERSTRUCTURE_1  WHERE (FFNAME = '" & Replace(node.Item(0).ToString, "'", "''") & "') AND (PHYSICALPATH = '" & Replace(node.Item(1).ToString, "'", "''") & "'))) order by FFNAME")
            End If

            Dim intCnt As Int16
            Dim arrNodeName As New ArrayList  ' to store node name

            ' Runs backwards so DeleteNode does not shift the indexes still to be visited. The
            ' names of surviving children are collected so rows already shown are not appended
            ' twice.
            For intCnt = node.Nodes.Count - 1 To 0 Step -1  ' delete node if it is deleted from database 
                ' Passes the child's name, path, parent Tag and child Tag. IsWatchFolderExist
                ' rethrows on failure, which ends this whole reconciliation through the Catch
                ' below.
                If IsWatchFolderExist(node.Nodes.Item(intCnt).Item(0).ToString, node.Nodes.Item(intCnt).Item(1).ToString, node.Tag.ToString, node.Nodes.Item(intCnt).Tag) = True Then
                    arrNodeName.Add(node.Nodes.Item(intCnt).Item(0).ToString)
                Else
                    trvExplorer.DeleteNode(node.Nodes(intCnt))
                End If
            Next

            ' If no query branch matched, dsvault is still the empty DataSet created above, so
            ' Tables(0) raises an exception here. It is caught and logged after the deletion pass
            ' has already run.
            For intCount As Integer = 0 To dsvault.Tables(0).Rows.Count - 1 'add node if new one is created in the folder node of Server watch folder
                ' Rows are matched by FOLDERNAME only. With children "A" and "B" on screen and
                ' database rows "A" and "C", "B" was deleted above and only "C" is appended here.
                If Not arrNodeName.Contains(dsvault.Tables(0).Rows(intCount).Item("FOLDERNAME")) Then
                    Dim newnode As TreeListNode
                    If node.Tag.ToString.StartsWith("DW") OrElse node.Tag.ToString.StartsWith("SW") Then
                        ' "SW" and "DW" children get image index 26 and all others get 0. Each new
                        ' node is marked expandable, so its own children load only when it is
                        ' expanded.
                        newnode = objMain.trvExplorer.AppendNode(New Object() {dsvault.Tables(0).Rows(intCount).Item("FOLDERNAME")}, node.Id, -1, -1, 26)
                    Else
                        newnode = objMain.trvExplorer.AppendNode(New Object() {dsvault.Tables(0).Rows(intCount).Item("FOLDERNAME")}, node.Id, -1, -1, 0)
                    End If
                    newnode.Tag = dsvault.Tables(0).Rows(intCount).Item("ID").ToString
                    newnode.HasChildren = True
                    newnode.Item("Notes") = node.Item("Notes")
                    If node.Tag.ToString.StartsWith("DW") = True Then
                        newnode.Item("Path") = dsvault.Tables(0).Rows(intCount).Item("FOLDERNAME")
                    Else
                        newnode.Item("Path") = dsvault.Tables(0).Rows(intCount).Item("PATH")
                    End If
                    If node.Tag.ToString.StartsWith("DW") = True Then
                        ' "DW" nodes take SEID from INCLUDESUBFOL. All others inherit SEID from
                        ' their parent.
                        newnode.Item("SEID") = dsvault.Tables(0).Rows(intCount).Item("INCLUDESUBFOL")
                    Else
                        newnode.Item("SEID") = node.Item("SEID")
                    End If
                ElseIf node.Tag.ToString.StartsWith("DW") Then ' change include subfolder status for existing folder of distributed watch folder
                    ' For a "DW" folder already on screen, only its include-subfolder setting is
                    ' refreshed. FindNodeByFieldValue searches the whole tree and takes the first
                    ' node whose Path equals the folder name.
                    Dim strFdName As String = dsvault.Tables(0).Rows(intCount).Item("FOLDERNAME")
                    Dim Subnode As TreeListNode = trvExplorer.FindNodeByFieldValue("Path", strFdName)
                    Subnode.Item("SEID") = dsvault.Tables(0).Rows(intCount).Item("INCLUDESUBFOL")
                End If
            Next
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
        ' Placed after the Try block, so the DataSet is disposed even when an error was caught.
        dsvault.Dispose()
    End Sub

    Public Function IsWatchFolderExist(ByVal strFname As String, ByVal strFPath As String, ByVal strMainNode As String, ByVal strTag As String) As Boolean
        Try
            ' A scalar result of "-1" is treated as "no row". "SW" and "DW" look up the child by
            ' its Tag as a WFID, and "DW" also requires the folder not to be marked deleted.
            If strMainNode.StartsWith("SW") Then
                If objDB.cmdExecuteScalar("SELECT WFID FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 0 & " and wfid='" & Replace(strTag, "'", "''") & "'", False) = "-1" Then
                    Return False
                Else
                    Return True
                End If
            ElseIf strMainNode.StartsWith("DW") Then
                If objDB.cmdExecuteScalar("SELECT WFID FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = " & 1 & " and wfid='" & Replace(strTag, "'", "''") & "' and WF_DELETED_MARKED='FALSE'", False) = "-1" Then
                    Return False
                Else
                    Return True
                End If
            Else
                ' Plain folders are looked up by name and physical path, and strTag is ignored.
                If objDB.cmdExecuteScalar("SELECT ffname FROM WATCHFILEFOLDERSTRUCTURE where (FFNAME = '" & Replace(strFname, "'", "''") & "') AND (PHYSICALPATH = '" & Replace(strFPath, "'", "''") & "')", False) = "-1" Then
                    Return False
                Else
                    Return True
                End If
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
            ' Rethrows after logging, so the caller stops instead of treating an error as either
            ' answer.
            Throw myerror
        End Try
    End Function
#End Region

#Region "Context Menu Operations 4.0:PRINT OPERATION"
    Private Sub mnuPrint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuPrint.ItemClick
        Try
            ' Tabs whose Tag starts with "<", other than "<Search>", print their third control.
            ' All other tabs print the first.
            If tcmain.SelectedTabPage.Tag.startswith("<") And tcmain.SelectedTabPage.Tag <> "<Search>" Then
                Grid_Print(tcmain.SelectedTabPage.Controls(2), False, "", "")
            Else
                Grid_Print(tcmain.SelectedTabPage.Controls(0), False, "", "")
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
#End Region

#Region "Exit 'X' Prompt 4.0"
    Private Sub mnuExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuExit.ItemClick
        Try
            ' blnExit is set before anything else so that frmMain2_Closing, if it runs during
            ' Application.Exit, takes its exit branch instead of hiding the form.
            blnExit = True
            UpdateUserSetting()    'Insert user setting data at exit
            ' OpenSubKey returns Nothing when the key is missing. A failed write is logged and the
            ' icon cleanup and Application.Exit below still run.
            Try
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("LIn", "2")
            Catch regError As Exception
                WriteLog(regError.ToString())
            End Try
            ' The notify icon is hidden before it is disposed. The database object is disposed
            ' only if it exists.
            dvNotify.Visible = False
            dvNotify.Dispose()
            If Not objDB Is Nothing Then objDB.Dispose()
            Application.Exit()
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
    Private Sub frmMain2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' Without blnExit, closing is cancelled and the form is only hidden, so the
            ' application keeps running.
            If blnExit = False Then
                Visible = False
                e.Cancel = True
            Else
                Visible = False
                UpdateUserSetting()    'Insert user setting data at exit

                ' Convert.ToBoolean(Nothing) returns False, so a missing Zval value also sets LIn
                ' to "False". If the key itself is missing, OpenSubKey returns Nothing, and the
                ' exception skips the disposal and Application.Exit in this branch.
                If Convert.ToBoolean(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Zval")) = False Then
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("LIn", "False")
                End If

                dvNotify.Visible = False
                dvNotify.Dispose()
                If Not objDB Is Nothing Then objDB.Dispose()
                Application.Exit()
            End If
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
#End Region

#Region "Context Menu Operations 4.0:CREATE LINK"

    Private Sub popCreateLinkGrid_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popCreateLinkGrid.ItemClick, mnuCreateLink.ItemClick
        Try
            Dim strFileid As String, strNewFilePath As String, strSourceFilePath As String, strNotes As String
            Dim intPageCount As Int32
            ' Only rows whose ID starts with "FL" can be linked. An ID shorter than two characters
            ' makes Substring throw, and the Catch below logs it.
            strFileid = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("ID")))
            If strFileid.Substring(0, 2) <> "FL" Then
                Exit Sub
            End If
            strSourceFilePath = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Name")))
            ' DBNull cells are skipped, leaving strNotes as Nothing and intPageCount as 0.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Notes")) IsNot DBNull.Value Then
                strNotes = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Notes")))
            End If
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PageCount")) IsNot DBNull.Value Then
                intPageCount = CInt(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("PageCount")))
            End If
            ' LastID from the vault dialog is used as the link's destination ID.
            frmOpVault = New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, False)
            Try
            If frmOpVault.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                strNewFilePath = frmOpVault.LastID

                Dim str As New ArrayList
                Dim strValue As New ArrayList
                str.Add("SRCFID")
                strValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                str.Add("DESTFID")
                strValue.Add(strNewFilePath)

                ' The name and value lists are matched by position, so each Add to str must be
                ' followed by the matching Add to strValue.
                objDB.storeProcedureNonQuery("CREATE_LINK", str, strValue)
                EditHashTable(strNewFilePath, True)
                Dim intPnlVisible As Int16
                ' intPnlVisible is 0 only when PnlBottom exists and is hidden. A missing panel
                ' counts as visible.
                If Not objMain.PnlBottom Is Nothing AndAlso Not objMain.PnlBottom.Visible Then
                    intPnlVisible = 0
                Else
                    intPnlVisible = 1
                End If
                ' The cached Shortcuts table is dropped so TabInformation reloads it. It is
                ' refilled at once only when the Shortcuts tab is selected, and otherwise when
                ' that tab is next shown.
                If intPnlVisible Then
                    '**Remove Shortcuts Tabpage
                    If objMain.dsInfo.Tables.Contains("Shortcuts") Then
                        objMain.dsInfo.Tables.Remove("Shortcuts")
                    End If
                    '**Fill the Shortcuts Tabpage
                    If objMain.TabInfo.SelectedTabPage.Name = "TPSHORTCUTS" Then
                        objMain.TabInformation(CStr(objMain.TabInfo.SelectedTabPage.Name), gvActiveView.GetFocusedRowCellValue("ID"))
                    End If
                End If
            End If
            Finally
                ' Disposes the vault dialog whether or not it returned OK or an exception
                ' occurred.
                frmOpVault.Dispose()
            End Try
        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Schema_dataset replaces dsFile on each call, so the Container table holds only this one link
    ''' row. FILEID and LinkTo both get LinkID, and DestinationFilePath gets the folder ID.
    ''' </summary>
    Private Sub FillContainer(ByVal fname As String, ByVal Folderid As String, ByVal LinkID As String, ByVal NamePath As String, ByVal Thumbnail As Byte(), ByVal Notes As String, ByVal Checkoutby As String, Optional ByVal pcount As Integer = 0)
        Try
            dsFile = Schema_dataset()
            Dim contFiles As DataRow
            contFiles = dsFile.Tables("Container").NewRow()
            contFiles(dsFile.Tables("Container").Columns("FILEID")) = LinkID
            ' For fname "Report.pdf" this gives "Link to Report.pdf.lnk", with fileDesc "Link to
            ' Report.pdf" and a fixed size of 1.
            contFiles(dsFile.Tables("Container").Columns("FILENAME")) = "Link to " & fname & ".lnk"
            contFiles(dsFile.Tables("Container").Columns("fileSize")) = 1
            contFiles(dsFile.Tables("Container").Columns("fileDesc")) = "Link to " & fname
            contFiles(dsFile.Tables("Container").Columns("FolderID")) = Folderid
            contFiles(dsFile.Tables("Container").Columns("ParentFolderPath")) = "\File"
            contFiles(dsFile.Tables("Container").Columns("SFilepath")) = NamePath

            contFiles(dsFile.Tables("Container").Columns("DestinationFilePath")) = Folderid
            If Thumbnail Is Nothing Then
                contFiles(dsFile.Tables("Container").Columns("Thumbnail")) = DBNull.Value
            Else
                contFiles(dsFile.Tables("Container").Columns("Thumbnail")) = Thumbnail
            End If
            ' A page count of 0, including the default, is stored as DBNull, and so is a Notes
            ' value of Nothing.
            If pcount = 0 Then
                contFiles(dsFile.Tables("Container").Columns("PageCount")) = DBNull.Value
            Else
                contFiles(dsFile.Tables("Container").Columns("PageCount")) = pcount
            End If
            If Notes Is Nothing Then
                contFiles(dsFile.Tables("Container").Columns("Notes")) = DBNull.Value
            Else
                contFiles(dsFile.Tables("Container").Columns("Notes")) = Notes
            End If
            contFiles(dsFile.Tables("Container").Columns("LinkTo")) = LinkID
            dsFile.Tables("Container").Rows.Add(contFiles)
            ' The row above is only added in memory, but the checkout flag is written straight to
            ' the container table. A Checkoutby of "-1" leaves the checkout state unchanged.
            If Checkoutby <> "-1" Then
                objDB.cmdExecuteScalar("update container set checkoutflg=1,checkoutby='" & Replace(Checkoutby, "'", "''") & "' where fileid ='" & Replace(LinkID, "'", "''") & "'", False)
            End If

        Catch myerror As Exception
            WriteLog(myerror.ToString())
            If show_error Then MessageBox.Show(myerror.ToString())
        End Try
    End Sub
#End Region

End Class

End Namespace
