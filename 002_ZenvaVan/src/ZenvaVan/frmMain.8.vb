' Startup and navigation logic for the main window. It builds the shared icon image list and its
' combo items, with built-in images first and then icons from the "iconlist" procedure, and it
' fills the flag combo. On load it restores the saved window geometry, or in the other connection
' modes drops to a tray-only state. Expanding a tree node fills its children on demand according
' to its root's tag. A version menu item opens a viewer for the focused file row, PDF startup
' passes spooled files to the vault dialog and then recycles them, and setModuleContext switches
' trees and panels between the Explorer, Task and Search modules. Every method logs exceptions
' through WriteLog and shows them only when show_error is set.
Imports System.IO
Imports Microsoft.Win32
Imports DevExpress.XtraTreeList
Imports System.Data.OleDb
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Nodes
Imports System.Security.Cryptography
Imports Microsoft.Search.Interop
Imports DevExpress.XtraGrid.Columns
Imports System.Configuration.Install
Imports System.Management
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors.Popup
Imports System.ServiceProcess
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout.Utils
Imports System.Drawing.Drawing2D
Imports System.Data.SqlTypes
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports DevExpress.XtraPrinting
Imports GalbeRio

Namespace ZenvaVan
    Partial Public Class frmMain
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' Keeps IconArrayMain parallel to iconCombo.Items, so that position k in both refers to
        ''' image index k in imglstMain. Built-in images get an empty entry (position 0 gets the
        ''' integer 0), and database icons get "AUM" followed by their iconid.
        ''' </summary>
        Public Sub Filling_ImageCombo_AssgintoTree()
            Try
                Dim p As Integer
                Dim i As Short
                Dim j As Short
                Dim ds As DataSet

                ' DefaultIconCount is set from the image count below, so this acts as a run-once
                ' guard against adding icons and combo items twice. If imglstMain were empty on
                ' the first call, the count would stay 0 and a later call would run again.
                If DefaultIconCount > 0 Then Exit Sub
                trvExplorer.StateImageList = imglstMain
                TrvTop.StateImageList = imglstMain

                ' p is the count of built-in images, taken before any database icon is appended.
                ' Each appended database icon takes the next image index, so with 10 built-in
                ' images the first appended icon gets index 10 and the fourth gets index 13, even
                ' when earlier rows were skipped.
                p = imglstMain.Images.Count 'it is for getting index of main image cotain images
                DefaultIconCount = imglstMain.Images.Count


                iconCombo.SmallImages = imglstMain

                'Filling combo box of icon for spec icon
                iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0)})
                IconArrayMain.Add(0)
                ' Runs i from 0 to Count-2 and adds items for images i+1. With 5 built-in images,
                ' i is 0..3 and items are made for images 1..4, which together with item 0 gives
                ' five items.
                For i = 0 To imglstMain.Images.Count - 2
                    iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i + 1, i + 1)})
                    IconArrayMain.Add("")
                Next
                'Fill the array with Dv icon and ID 


                ds = New DataSet
                arrParam = New ArrayList
                arrValue = New ArrayList

                ' Empty parameter lists mean the procedure is called without arguments. Both
                ' shared lists are cleared afterwards so the next caller starts from empty lists.
                ds = objDB.storeProcedureDataset("iconlist", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)
                arrParam.Clear()
                arrValue.Clear()

                For j = 0 To (ds.Tables(0).Rows.Count - 1)

                    ' Rows with a null icon add nothing at all: no image, no combo item and no
                    ' IconArrayMain entry. This keeps the three collections aligned.
                    If Not IsDBNull(ds.Tables(0).Rows(j)("icon")) Then
                        ' The per-row Try lets one unreadable image blob be logged while the
                        ' remaining rows are still loaded.
                        Try

                            Dim bytImage() As Byte
                            Dim ms As MemoryStream

                            bytImage = ds.Tables(0).Rows(j)("icon")
                            ms = New MemoryStream(bytImage)
                            ' The MemoryStream stays open, since a GDI+ image created from a
                            ' stream needs that stream for as long as the image lives.
                            imglstMain.Images.Add(Image.FromStream(ms))
                            ' Count-1 is the index of the image just added, so the combo item's
                            ' value and image index both point at it.
                            iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imglstMain.Images.Count - 1, imglstMain.Images.Count - 1)})
                            IconArrayMain.Add("AUM" & ds.Tables(0).Rows(j)("iconid"))
                        Catch ex As Exception
                            WriteLog(ex.ToString)

                            If show_error Then MessageBox.Show(ex.ToString)
                        End Try
                    End If
                Next
            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Adds one combo item per image in ImgFlag, with value and image index both equal to the
        ''' image's position. There is no guard, so each call appends another full set of items.
        ''' </summary>
        Public Sub Filling_FlagImages()

            Try
                Dim i As Integer
                imgFlagRepo.SmallImages = ImgFlag
                For i = 0 To ImgFlag.Images.Count - 1
                    imgFlagRepo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", i, i)})
                Next


            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try

        End Sub

        ''' <summary>
        ''' Scans only the editor's direct child controls and returns the first TextBox found.
        ''' Returns Nothing when there is none, and also when an exception is logged, because the
        ''' function's result is never assigned on that path.
        ''' </summary>
        Private Function GetInnerTextBox(ByVal editor As DevExpress.XtraEditors.BaseEdit) As TextBox
            Try
                For Each ctrl As Control In editor.Controls
                    If TypeOf ctrl Is TextBox Then
                        Return CType(ctrl, TextBox)
                    End If
                Next

                Return Nothing
            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Function

        ''' <summary>
        ''' Adds the sort-menu items, subscribes SessionEnd to Windows session ending, creates the
        ''' tray icon and loads the saved-search dataset before branching on strConnectMode. Mode 1
        ''' shows the full window, mode 2 shows a disconnected tray state and mode 3 a logged-out
        ''' tray state.
        ''' </summary>
        Private Sub frmMain2_Load(ByVal sender As [Object], ByVal e As System.EventArgs)
            Try
                Me.Text = strDVTitleLongClient
                LoadApplicationIcon(Me)

                popArrIconGridBlank.AddItem(mnu_btnByName)
                popArrIconGridBlank.AddItem(mnu_btnByDate)
                popArrIconGridBlank.AddItem(mnu_btnBySize)
                popArrIconGridBlank.AddItem(mnu_btnByIcon)

                AddHandler SystemEvents.SessionEnding, AddressOf SessionEnd

                dvNotify = New NotifyIcon
                dvNotify.Text = strDVTitleClient
                dvNotify.Visible = True

                dsSaveSearch = SetSaveSearchDs()

                ' Lets queued window messages, such as the new tray icon's, be processed before
                ' the slower setup that follows.
                Application.DoEvents()

                AxVSPDFEditmain.setActivationCode("YOUR_ACTIVATION_CODE", "licensee@vendor.example")
                Select Case strConnectMode
                    Case 1
                        ' Judging by how it is used, "mainwinsize" holds height, width, x, y and a
                        ' maximized flag. For example "600,800,10,20,0" restores a normal 800x600
                        ' window at (10,20), while a flag of 1 or a stored size of 0,0 maximizes
                        ' the window.
                        winSize = getXml("mainwinsize").Split(",")
                        If winSize.Count > 1 Then
                            If winSize(4) = 1 OrElse (winSize(0) = 0 And winSize(1) = 0) Then
                                Me.WindowState = FormWindowState.Maximized
                            Else
                                Me.WindowState = FormWindowState.Normal
                                Me.Size = New Size(winSize(1), winSize(0))
                                Me.Location = New Point(winSize(2), winSize(3))
                            End If


                        End If

                        LoadMain()
                        AutoFileTasks()

                    ' GetHicon creates an unmanaged icon handle. The icon is cloned before
                    ' DestroyIcon frees that handle, so the tray icon keeps its own copy of the
                    ' image.
                    Case 2
                        Me.Visible = False
                        Dim imgIcon As New Bitmap(objMain.imgNotifyIcon.Images("Disconnect"))
                        Dim hIcon As IntPtr = imgIcon.GetHicon()

                        dvNotify.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
                        DestroyIcon(hIcon)
                        connectionLost(False, True)
                    ' Same tray-icon swap as mode 2, using the "LogOut" image, but without calling
                    ' connectionLost.
                    Case 3
                        Me.Visible = False
                        Dim imgIcon As New Bitmap(objMain.imgNotifyIcon.Images("LogOut"))
                        Dim hIcon As IntPtr = imgIcon.GetHicon()

                        dvNotify.Icon = CType(Icon.FromHandle(hIcon).Clone(), Icon)
                        DestroyIcon(hIcon)

                End Select
            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            Finally
                ' Runs in every mode and even after an error, so the fourth info tab is always
                ' hidden once loading ends.
                TabInfo.TabPages(3).PageVisible = False
            End Try
        End Sub

        Private Sub trvExplorer_BackgroundImageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles trvExplorer.BackgroundImageChanged

        End Sub

        ''' <summary>
        ''' Fills children only when the node has none yet, so re-expanding a node does not reload
        ''' it. The root's tag picks the group (LC local places, WF watch folders, DV drawers), and
        ''' the node's own tag picks the loader within LC and WF.
        ''' </summary>
        Private Sub trvExplorer_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles trvExplorer.BeforeExpand
            Dim objEntNetwork As clsEntireNetwork
            Try
                If e.Node.FirstNode Is Nothing Then
                    Select Case e.Node.RootNode.Tag

                        Case "LC"
                            Select Case e.Node.Tag
                                Case "DT"
                                    WaitCursor()
                                    objtree.DesktopFolder(e.Node)
                                    DefaultCursorSB()
                                Case "MD"
                                    WaitCursor()
                                    objtree.MydocumentFolder(e.Node)
                                    DefaultCursorSB()
                                Case "MC"
                                    WaitCursor()
                                    ' The level-1 My Computer node is filled by Mycomputer; any
                                    ' deeper node is filled by MyComputerFolder.
                                    If e.Node.Level = 1 Then
                                        objtree.Mycomputer(e.Node)
                                    Else
                                        objtree.MyComputerFolder(e.Node)
                                    End If
                                    DefaultCursorSB()
                                ' Checks run in order: first level 1, then a node shown as "Entire
                                ' Network" at any deeper level, then levels 2 and 3. Under
                                ' "Computers Near Me", a level-2 node gets mode 1 and its level-3
                                ' children get mode 2; every other network node gets mode 3.
                                Case "MN"
                                    WaitCursor()
                                    If e.Node.Level = 1 Then
                                        objtree.MyNetWorkPlace(e.Node)
                                    ElseIf e.Node.GetDisplayText(0) = "Entire Network" Then
                                        objEntNetwork = New clsEntireNetwork(False)
                                        objEntNetwork.EntireNetwork(e.Node)
                                        objEntNetwork = Nothing

                                    ElseIf e.Node.Level = 2 Then
                                        If e.Node.Item(0) = "Computers Near Me" Then
                                            objtree.NetworkSubFolder(e.Node, 1)
                                        Else
                                            objtree.NetworkSubFolder(e.Node, 3)
                                        End If

                                    ElseIf e.Node.Level = 3 Then

                                        If e.Node.ParentNode.Item(0) = "Computers Near Me" Then
                                            objtree.NetworkSubFolder(e.Node, 2)
                                        Else
                                            objtree.NetworkSubFolder(e.Node, 3)
                                        End If
                                    Else
                                        objtree.NetworkSubFolder(e.Node, 3)
                                    End If
                                    DefaultCursorSB()
                                Case "MWN"
                                    WaitCursor()
                                    objEntNetwork = New clsEntireNetwork(False)
                                    objEntNetwork.EntireNetwork(e.Node)
                                    DefaultCursorSB()
                                    objEntNetwork = Nothing

                            End Select
                        ' SW and DW nodes call FillWatchFolder with 0 and 1 respectively; any
                        ' other watch-folder node is filled by WatchFolder.
                        Case "WF"
                            Select Case e.Node.Tag
                                Case "SW"
                                    WaitCursor()
                                    objtree.FillWatchFolder(e.Node, 0)
                                    DefaultCursorSB()
                                Case "DW"
                                    WaitCursor()
                                    objtree.FillWatchFolder(e.Node, 1)
                                    DefaultCursorSB()
                                Case Else
                                    WaitCursor()
                                    objtree.WatchFolder(e.Node)
                                    DefaultCursorSB()
                            End Select

                        ' Level 0 is the drawer root, filled by Filldrawer; anything below it goes
                        ' to clsTree.FillFolder. No wait cursor is shown for this group.
                        Case "DV"
                            If e.Node.Level = 0 Then
                                objtree.Filldrawer(e.Node)
                            Else
                                clsTree.FillFolder(e.Node)
                            End If
                    End Select
                End If
                ' Runs on every expand, including nodes already filled, so opening anything under
                ' DV collapses the WF root and vice versa.
                If e.Node.RootNode.Tag = "DV" Then
                    trvExplorer.FindNodeByFieldValue("Path", "WF").Expanded = False
                ElseIf e.Node.RootNode.Tag = "WF" Then
                    trvExplorer.FindNodeByFieldValue("Path", "DV").Expanded = False
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try


        End Sub

        ''' <summary>
        ''' Shared by both version menu items. Only IDs beginning with "FL" set strVerId; other rows
        ''' still go through the read-right check, then exit silently. An ID shorter than two
        ''' characters makes Substring throw, which is caught and logged.
        ''' </summary>
        Private Sub mnuVersion1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuVersion1.ItemClick, mnuVersionHistory.ItemClick

            Try
                Dim strVerId As String
                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.Substring(0, 2) = "FL" Then strVerId = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString

                If FileFolderRight(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"), MainModule.RIGHT.READ, Nothing, Nothing) = False Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                If strVerId Is Nothing OrElse strVerId.TrimEnd = "" Then Exit Sub
                ' Passes the focused row's ID, SEID and OWNERID to the viewer and shows it
                ' modally.
                Dim objVersion As New frmVersionViewer(strVerId, gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "SEID"), objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERID"))
                objVersion.ShowDialog()
                'version history

            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try

        End Sub

        ''' <summary>
        ''' Looks for files directly inside AppData\Docsvault\PDF; subfolders are not searched.
        ''' </summary>
        Public Sub PDF_Printing_Startup()
            Dim arrFiles() As String
            Dim listFiles As New ArrayList

            Try
                If Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\PDF") Then
                    arrFiles = Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Docsvault\PDF")
                    If arrFiles.Count > 0 Then
                        listFiles.AddRange(arrFiles)
                        ' With blnStartFrmPrinting set, the files open without a prompt and the
                        ' flag is reset, so later calls ask first.
                        If blnStartFrmPrinting Then
                            blnStartFrmPrinting = False
                            ShowOpenVault(listFiles)

                        Else
                            If XtraMessageBox.Show(Message("A297"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                ShowOpenVault(listFiles)
                            End If
                        End If
                        ' Files are sent to the Recycle Bin whether or not the user chose to open
                        ' them. Each failed delete is ignored, so the remaining files are still
                        ' removed.
                        Dim strFilePath As String
                        For Each strFilePath In listFiles
                            Try
                                My.Computer.FileSystem.DeleteFile(strFilePath, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            Catch ex As Exception
                            End Try

                        Next
                    End If
                End If

            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Names other than Explorer, Task and Search change nothing. strModule records the active
        ''' module, which the Search case reads to tell a first entry apart from a repeat.
        ''' </summary>
        Public Sub setModuleContext(ByVal moduleName As String)
            Try
                Select Case moduleName
                    Case "Explorer"
                        TrvTop.Visible = False
                        trvExplorer.Visible = True
                        ' Explorer is the only module that keeps the top tree panel open and puts
                        ' the folder-search box in search mode, showing the first button and
                        ' hiding the second.
                        pnlTreeTop.Height = 25
                        mruSrchFldr.Text = "Folder Search"
                        mruSrchFldr.ClosePopup()
                        mruSrchFldr.Properties.Buttons(0).Tag = "Search"
                        mruSrchFldr.Properties.Buttons(0).Visible = True
                        mruSrchFldr.Properties.Buttons(1).Visible = False
                        setToolBar("Explorer")
                        trvTask.Visible = False
                        trvSearch.Visible = False
                        strModule = "Explorer"
                        pnlsearchBottom.Visible = False
                        pnlSpiltSearchBottom.Visible = False

                    Case "Task"

                        TrvTop.Visible = False

                        ' A height of 0 collapses the top tree panel, and the document bar is
                        ' hidden for tasks.
                        pnlTreeTop.Height = 0
                        setToolBar("Task")

                        trvSearch.Visible = False

                        trvExplorer.Visible = False
                        trvTask.Visible = True
                        trvSearch.Visible = False
                        stdocbarmain.Visible = False
                        strModule = "Task"

                    Case "Search"
                        ' On first entry from another module, this branch lays out the search
                        ' panels, fills the saved-search tree, resets the status captions and
                        ' opens a new free-text search dialog. strModule is set before the dialog
                        ' opens, so the next call takes the re-entry branch.
                        If strModule <> "Search" Then
                            TrvTop.Visible = False
                            pnlTreeTop.Height = 0
                            setToolBar("Search")
                            pnlProfile.BringToFront()
                            pnlWFInfo.Visible = False
                            pnlWFInfo.SendToBack()

                            pnlProfile.Visible = True
                            ' The bottom info panel and its splitter follow the mnuBtmPnl check
                            ' state.
                            If mnuBtmPnl.Checked = True Then
                                PnlBottom.Visible = True
                                spiltInfotab.Visible = True
                            Else
                                PnlBottom.Visible = False
                                spiltInfotab.Visible = False
                            End If

                            trvTask.Visible = False
                            trvExplorer.Visible = False
                            trvSearch.Visible = True
                            trvSearch.Visible = True
                            trvTask.Visible = False
                            barStaticTotal.Caption = "Total Objects:0"
                            BarStaticLeftPane.Caption = "0 Objects Selected"
                            FillSaveSearchTree()
                            strModule = "Search"
                            objSearch = New frmSearch(">", False, False)
                            objSearch.blnFreeSearch = True
                            objSearch.ShowDialog()
                            objSearch.Focus()

                        Else

                            TrvTop.Visible = False
                            pnlProfile.BringToFront()
                            pnlWFInfo.Visible = False
                            pnlWFInfo.SendToBack()

                            pnlProfile.Visible = True
                            If mnuBtmPnl.Checked = True Then
                                PnlBottom.Visible = True
                                spiltInfotab.Visible = True
                            Else
                                PnlBottom.Visible = False
                                spiltInfotab.Visible = False
                            End If

                            pnlTreeTop.Height = 0
                            strModule = "Search"
                            ' When saved searches are enabled, the bottom search panel and the
                            ' after-search group are shown instead of the search group.
                            If blnSaveSearchEnable = True Then
                                pnlsearchBottom.Visible = True
                                objMain.grpSearch.Visible = False
                                objMain.grpAfterSearch.Visible = True

                            End If
                            ' Removes the rows of the table behind the grid, so the previous
                            ' results disappear before the new search. This requires the grid's
                            ' DataSource to be a DataView.
                            CType(gvActiveView.DataSource, DataView).Table.Rows.Clear()

                            ' Both branches end with a fresh dialog; one that is still alive is
                            ' disposed first. formSetting is then called on it before it is shown.
                            If objSearch.IsDisposed = True Then
                                objSearch = New frmSearch(">", False, False)
                            Else
                                objSearch.Dispose()
                                objSearch = New frmSearch(">", False, False)
                            End If

                            objSearch.blnFreeSearch = True
                            objSearch.formSetting()

                            objSearch.ShowDialog()
                            objSearch.Focus()

                        End If
                End Select
            Catch ex As Exception
                WriteLog(ex.ToString)

                If show_error Then MessageBox.Show(ex.ToString)
            End Try
        End Sub
    End Class
End Namespace
