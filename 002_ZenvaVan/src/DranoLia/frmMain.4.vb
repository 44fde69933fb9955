' Sets up the main window and handles its import, tree expansion, version history and module
' switching. frmMain_Load creates the tray icons and restores the window geometry, then branches
' on strConnectMode: mode 1 calls LoadMain, mode 2 takes the connection-lost path, and mode 3
' loads only after a successful server login. LoadMain applies settings, timers and registry
' handles, and builds the root tree nodes through objtree. Child nodes are filled lazily in
' BeforeExpand, which needs objtree to exist first. Form-level state such as blnClickOnGrid,
' preNode, strModule, winSize and blnActivate links these handlers, and setModuleContext decides
' which of the three trees is visible.
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors

Namespace DranoLia
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Local Variables"
#End Region

#Region "Import in Tree"
    ''' <summary>
    ''' Five toolbar and popup items share this handler, and e.Item.Name decides whether the path
    ''' comes from the focused tree node or the focused grid row.
    ''' </summary>
    Private Sub tbtnImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnImport.ItemClick, popImportDocsGridBlank.ItemClick, popImportDoscTree.ItemClick, popImportDocsGrid.ItemClick, mnuImportDocs.ItemClick
        Try
            Dim nodetag As TreeListNode

            Dim Path As String
            ' for click on toolbar menu, popImportDocsGridBlank and grid menu item
            If e.Item.Name = "tbtnImport" Then
                Path = trvExplorer.FocusedNode(trvExplorer.Columns("Path")).ToString
                nodetag = trvExplorer.FocusedNode.ParentNode
            ElseIf e.Item.Name = "mnuImportDocs" Then
                Path = trvExplorer.FocusedNode(trvExplorer.Columns("Path")).ToString
                nodetag = trvExplorer.FocusedNode.ParentNode
            Else
                ' For the popup items, blnClickOnGrid tells whether the popup was raised over the
                ' grid, and the focused grid row is read only in that case.
                If blnClickOnGrid = False Then
                    Path = trvExplorer.FocusedNode(trvExplorer.Columns("Path")).ToString
                    nodetag = trvExplorer.FocusedNode.ParentNode
                Else
                    ' A grid row whose Path cell is DBNull falls back to the focused tree node,
                    ' just as the toolbar and menu items do.
                    If Not IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))) Then
                        Path = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))
                        nodetag = trvExplorer.FocusedNode
                    Else
                        Path = trvExplorer.FocusedNode(trvExplorer.Columns("Path")).ToString
                        nodetag = trvExplorer.FocusedNode.ParentNode
                    End If
                End If
            End If
            Dim tmpString As String = Path.ToString
            ' The text after the last backslash is taken, so "C:\A\FD0012" gives "FD0012" and the
            ' prefix "FD"; with no backslash, LastIndexOf returns -1, so the whole string is used.
            Dim strFolderID As String = tmpString.ToString.Substring(tmpString.LastIndexOf("\") + 1)
            Dim strPrefix As String = strFolderID.ToString.Substring(0, 2)
            ' Any other prefix returns silently, and a segment shorter than two characters makes
            ' Substring throw into the Catch; in both cases the Finally block still runs.
            If strPrefix <> "FD" Then Exit Sub
            ' The existence check uses the last segment with any extension removed; if nothing is
            ' found, message A44 is shown and no dialog opens.
            If IsFileFolderExist(IO.Path.GetFileNameWithoutExtension(Path)) = False Then
                XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                frmImport = New frmAddFileFolder(Path, True)
                ' blnActivate is set to True just before the modal import dialog opens and reset
                ' to False once ShowDialog returns.
                blnActivate = True
                frmImport.ShowDialog()
                blnActivate = False
                ' The tree is refreshed after import unless the selected tab is tagged "<Search>".
                If tcMain.SelectedTabPage.Tag <> "<Search>" Then
                    Call RefreshTree(trvExplorer.FocusedNode)
                End If

            End If
            ' Leaving from inside the Try still passes through Finally, so the tree focus is
            ' restored on every path.
            Exit Sub

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' change focusnode on grid blank click
            If blnClickOnGrid = False Then
                ' Unless the click came from the grid, tree focus returns to preNode after every
                ' outcome, including early exits and exceptions.
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub
#End Region

#Region "SetPanelWidth"
    ''' <summary>
    ''' The three left panels take the stored left width, and the profile panel takes the rest; for
    ''' example, a form 1200 wide with arrspcLeftRight(1)=300 and splitters 5 and 5 wide gives 890.
    ''' </summary>
    Sub setPanelWidths()
        Try
            Me.pnlTreeMain.Width = arrspcLeftRight(0)
            Me.pnlTreeSub.Width = arrspcLeftRight(0)
            Me.pnlsearch.Width = arrspcLeftRight(0)
            Me.pnlProfile.Width = Me.Width - arrspcLeftRight(1) - Me.SpcRight.Width - Me.spcLeft.Width
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Windows Procedure"
    ''' <summary>
    ''' On WM_QUERYENDSESSION, blnExit is set before default processing, and MyBase.WndProc sits
    ''' outside the Try so every message still reaches the base class.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_QUERYENDSESSION
                    '    Used to check Shudown or Restart begins
                    blnExit = True
            End Select
        Catch ex As Exception
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
        MyBase.WndProc(m)
    End Sub
#End Region

    '3.7 upgradation changes () 
#Region "Load Form"
    Public Sub LoadMain()
        Try
            ' getXml("Skin") is converted with CShort, so a non-numeric value throws into the
            ' Catch and the rest of the setup is skipped.
            SkinSettings(CShort(getXml("Skin")), DefaultLookAndFeel_Skins)

            trvTask.Columns(0).OptionsColumn.AllowSort = False
            ' Ascending order is set on the first column while sorting is allowed, and then
            ' AllowSort is switched off, so that order stays while header sorting is disabled.
            trvExplorer.Columns(0).OptionsColumn.AllowSort = True
            trvExplorer.Columns(0).SortOrder = SortOrder.Ascending
            trvExplorer.Columns(0).OptionsColumn.AllowSort = False
            If blnSilent = False Then Me.Visible = True
            refreshPersonalTasks()
            ' Only the exact string "False" turns the reminders on; any other stored value turns
            ' the reminder timer off, and the same rule applies to task notification below.
            If getXml("donotpopupreminder") = "False" Then
                PendingReminder()
                tmrReminder.Enabled = True
            Else
                tmrReminder.Enabled = False
            End If

            If getXml("donotnotifytask") = "False" Then
                tmrCheckForNewTasks.Enabled = True
            Else
                tmrCheckForNewTasks.Enabled = False
            End If

            ' OpenSubKey returns Nothing when the key is missing, and SetValue then throws, which
            ' skips all the remaining setup in this method.
            Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True)
                regKey.SetValue("DVHandle", Me.Handle)
            End Using

            ' dvNotify must already exist here, since frmMain_Load creates it before calling
            ' LoadMain.
            dvNotify.Icon = Icon.FromHandle(New Bitmap(imgNotifyIcon.Images(0)).GetHicon)
            ' objtree is created here before any root node is built, and BeforeExpand depends on
            ' it to fill children later.
            objtree = New clsTree
            objtree.InitMainNodeLC(blnLC)
            objtree.InitMainNodeDV()
            setModuleContext("Explorer")
            MenuEnableDisable("DV", "S", "0", "0", "T", "E", "N")
            ' The setting holds height, width, x, y and a maximized flag; "600,800,10,20,0" gives
            ' a normal 800x600 window at (10,20), while a flag of 1 or a zero height and width
            ' gives a maximized window.
            winSize = getXml("mainwinsize").Split(",")
            If winSize(4) = 1 OrElse (winSize(0) = 0 And winSize(1) = 0) Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
                Me.Size = New Size(winSize(1), winSize(0))
                Me.Location = New Point(winSize(2), winSize(3))
            End If
            ' Panel widths are set after the window size because the profile panel's width is
            ' computed from Me.Width.
            setPanelWidths()
            AddTabPage()
            FillTabPage()
            SetRecyclebinIcon()
            DisableTaskMenu()

            MenuEnableDisable("DV", "S", "0", "0", "T", "E", "N")
            BarstaticOcr.Caption = "OCR trial pgs remaining: " & iOcrPg.ToString
            BarstaticOcr.Hint = "OCR trial pgs remaining: " & iOcrPg.ToString
            ' The Office add-ins show the client through this handle.
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                ' Writing under the machine hive needs write access; as the last step, a failure
                ' here is only logged.
                regKey.SetValue("DVHandle", Me.Handle)
            End Using

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Get InnerText Box of BaseEdit"
    ''' <summary>
    ''' Returns the first child control that is a TextBox, or Nothing if the editor has none.
    ''' </summary>
    Private Function GetInnerTextBox(ByVal editor As DevExpress.XtraEditors.BaseEdit) As TextBox
        Try
            Dim child As Control
            For Each child In editor.Controls
                If TypeOf child Is TextBox Then Return CType(child, TextBox)
            Next
            Return Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
#End Region

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = strDVTitleLong
            LoadApplicationIcon(Me)
            popArrIconGridBlank.AddItem(mnu_btnByName)
            popArrIconGridBlank.AddItem(mnu_btnByDate)
            popArrIconGridBlank.AddItem(mnu_btnBySize)
            popArrIconGridBlank.AddItem(mnu_btnByIcon)
            Dim mytext As Windows.Forms.TextBox
            mytext = GetInnerTextBox(Me.txtNotes)
            ' If GetInnerTextBox returns Nothing, setting the cursor throws, and the Catch skips
            ' the rest of the load.
            mytext.Cursor = Cursors.Arrow
            AddHandler Microsoft.Win32.SystemEvents.SessionEnding, New Microsoft.Win32.SessionEndingEventHandler(AddressOf SessionEnd)
            ' The tray icon is created here, and its icon is assigned later by LoadMain or by the
            ' mode 2 and mode 3 branches.
            dvNotify = New NotifyIcon
            dvNotify.Text = "Docsvault Professional"
            dvNotify.Visible = True

            ' TaskNotify is given its text and icon here but is not made visible in this method.
            TaskNotify = New NotifyIcon
            TaskNotify.Text = "DranoLia - New Tasks/Notes"
            TaskNotify.Icon = Icon.FromHandle(New Bitmap(imgNotifyIcon.Images(3)).GetHicon)
            dsSaveSearch = SetSaveSearchDs()
            Application.DoEvents()
            AxVSPDFEditmain.setActivationCode("YOUR_ACTIVATION_CODE", "licensee@company.example")
            ' The geometry is restored here as well, because modes 2 and 3 do not call LoadMain.
            winSize = getXml("mainwinsize").Split(",")
            If winSize(4) = 1 OrElse (winSize(0) = 0 And winSize(1) = 0) Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
                Me.Size = New Size(winSize(1), winSize(0))
                Me.Location = New Point(winSize(2), winSize(3))
            End If

            Select Case strConnectMode
                Case 1
                    ' The document store is moved and copied through mySocket.
                    mySocket = New clsClientSocket()
                    LoadMain()
                    Call AutoFileTasks()
                Case 2
                    ' In mode 2 the window stays hidden, the tray icon is switched, and
                    ' connectionLost takes over.
                    Me.Visible = False
                    dvNotify.Icon = Icon.FromHandle(New Bitmap(imgNotifyIcon.Images(1)).GetHicon)
                    Call connectionLost(False, True)

                Case 3
                    Me.Visible = False
                    dvNotify.Icon = Icon.FromHandle(New Bitmap(imgNotifyIcon.Images(2)).GetHicon)
                    ' In mode 3 the form loads through SocketLoadMain only when ServerLogin
                    ' returns True; otherwise it stays hidden. Any other mode value does nothing
                    ' after the geometry is restored.
                    If ServerLogin(True, True) = True Then
                        SocketLoadMain()
                        Call AutoFileTasks()
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


#Region "Expand Node"
    '3.7 upgradation changes () 
    Private Sub trvExplorer_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles trvExplorer.BeforeExpand
        Try
            Dim objNetwork As clsEntireNetwork
            ' Children are loaded only when the node has none yet, so each node is filled once, on
            ' its first expansion.
            If e.Node.FirstNode Is Nothing Then
                Select Case e.Node.RootNode.Tag
                    Case "LC"
                        Select Case e.Node.Tag
                            Case "DT"
                                WaitCursor()
                                objtree.DesktopFolder(e.Node)
                                DefaultCursorProf()
                            Case "MD"
                                WaitCursor()
                                objtree.MydocumentFolder(e.Node)
                                DefaultCursorProf()
                            Case "MC"
                                WaitCursor()
                                ' Under "MC", a level 1 node is filled through Mycomputer and
                                ' deeper nodes through MyComputerFolder.
                                If e.Node.Level = 1 Then
                                    objtree.Mycomputer(e.Node)
                                Else
                                    objtree.MyComputerFolder(e.Node)
                                End If
                                DefaultCursorProf()
                            Case "MN"
                                WaitCursor()
                                If e.Node.Level = 1 Then
                                    objtree.MyNetWorkPlace(e.Node)
                                ElseIf e.Node.GetDisplayText(0) = "Entire Network" Then
                                    objNetwork = New clsEntireNetwork(False)
                                    objNetwork.EntireNetwork(e.Node)
                                    objNetwork = Nothing
                                ElseIf e.Node.Level = 2 Then
                                    ' For example, a level 2 node named "Computers Near Me" uses
                                    ' mode 1, a level 3 node under it uses mode 2, and every other
                                    ' network node uses mode 3.
                                    If e.Node.Item(0) = "Computers Near Me" Then
                                        objtree.NetworkSubFolder(e.Node, 1)
                                    Else
                                        objtree.NetworkSubFolder(e.Node, 3)
                                    End If
                                ElseIf e.Node.Level = 3 Then 'DV-2047 Document are show when enter IP address not folder
                                    If e.Node.ParentNode.Item(0) = "Computers Near Me" Then
                                        objtree.NetworkSubFolder(e.Node, 2)
                                    Else
                                        objtree.NetworkSubFolder(e.Node, 3)
                                    End If
                                Else
                                    objtree.NetworkSubFolder(e.Node, 3)
                                End If
                                DefaultCursorProf()
                            Case "MWN"
                                WaitCursor()
                                objNetwork = New clsEntireNetwork(False)
                                objNetwork.EntireNetwork(e.Node)
                                DefaultCursorProf()
                                objNetwork = Nothing
                        End Select
                    Case "DV"
                        ' A level 0 "DV" node is filled through Filldrawer and deeper nodes
                        ' through the shared clsTree.FillFolder; this branch does not change the
                        ' cursor.
                        If e.Node.Level = 0 Then
                            objtree.Filldrawer(e.Node)
                        Else
                            Call clsTree.FillFolder(e.Node)
                        End If
                End Select
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "File Version History"
    Private Sub mnuVersion1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuVersion1.ItemClick, mnuVersionHistory.ItemClick
        Try
            Dim ID As String
            ' An ID is taken only when the focused row's ID starts with "FL", so a row such as
            ' "FD0012" leaves ID as Nothing.
            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "FL" Then
                ID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString
            End If
            ' A missing or blank ID returns without opening the viewer, which is shown modally
            ' otherwise.
            If ID Is Nothing OrElse ID.TrimEnd().Equals("") Then Exit Sub
            Dim fVersionViewer As frmVersionViewer = New frmVersionViewer(ID)
            fVersionViewer.ShowDialog()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

    '3.7 upgradation changes () 
#Region "setModuleContext"
    '1.0() : Procedure to set different-different Container Context according Module Names
    Public Sub setModuleContext(ByVal moduleName As String)
        Try
            Select Case moduleName
                ' Switching to Explorer also hides the search panel, which the Task branch leaves
                ' as it is.
                Case "Explorer"
                    setToolBar("Explorer")
                    trvTask.Visible = False
                    trvSearch.Visible = False
                    trvExplorer.Visible = True

                    strModule = "Explorer"
                    pnlsearch.Visible = False
                Case "Task"
                    setToolBar("Task")
                    trvSearch.Visible = False
                    trvExplorer.Visible = False
                    trvTask.Visible = True

                    trvSearch.Visible = False
                    strModule = "Task"
                Case "Search"
                    ' The first switch into Search resets the toolbar, the tree visibility and the
                    ' status counters and refills the saved-search tree; a repeat switch only
                    ' opens another search window.
                    If Not strModule = "Search" Then
                        setToolBar("Search")
                        trvTask.Visible = False
                        trvExplorer.Visible = False
                        trvSearch.Visible = True

                        trvSearch.Visible = True
                        trvTask.Visible = False
                        barStaticTotal.Caption = "Total Objects:0"
                        BarStaticLeftPane.Caption = "0 Objects Selected"
                        FillSaveSearchTree()
                        strModule = "Search"

                        Dim fSearch As frmSearch
                        ' Each call opens a new non-modal search window with ">", so repeated
                        ' switches can leave several of these windows open.
                        fSearch = New frmSearch(">")
                        fSearch.Show()
                    Else
                        strModule = "Search"
                        Dim fSearch As frmSearch
                        fSearch = New frmSearch(">")
                        fSearch.Show()
                    End If

            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
End Class
End Namespace
