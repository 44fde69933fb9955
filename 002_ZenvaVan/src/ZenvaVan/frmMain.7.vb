' Main-form logic for importing documents into a folder, restoring layout and skin preferences,
' starting up the form, and exporting to recently used locations. The import handler takes its
' target folder from the focused tree node or the focused grid row, then checks the folder and the
' user's rights before opening frmAddFileFolder. LoadMain reads XML and registry settings in a
' fixed order: skins, tree columns, timers, window geometry, panel widths, tabs, watchers and
' export buttons. The export handler and LoadMain share strloc, a most-recent-first list of export
' folders that LoadMain seeds and each successful export can update.
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.UserSkins
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraRichEdit
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports System.Data
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports DevExpress.XtraVerticalGrid.Rows
Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports ZenvaVan
Imports GalbeRio.ModMain
Imports System.Linq

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    Private WithEvents frmOpVault As OpenVault.frmOpenvault



   

    ''' <summary>
    ''' Resolves the target folder path, its SEID and its OWNERID from either the tree or the grid.
    ''' It then requires the last path segment to start with "FD", the folder to exist and the user
    ''' to hold the NEWFILE right before showing the import dialog.
    ''' </summary>
    Private Sub tbtnImport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnImport.ItemClick, popImportDocsGridBlank.ItemClick, popImportDoscTree.ItemClick, popImportDocsGrid.ItemClick, mnuImportDocs.ItemClick
        Try
            Dim pid As String
            Dim prevFocusNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim Path, parfname As String
            ' The toolbar button and the main menu item always act on the tree's focused node.
            If e.Item.Name = "tbtnImport" Then
                Path = CStr(trvExplorer.FocusedNode.Item(trvExplorer.Columns("Path")).ToString())
                prevFocusNode = trvExplorer.FocusedNode.ParentNode
                parfname = CStr(trvExplorer.FocusedNode.Item("SEID"))
                pid = CStr(trvExplorer.FocusedNode.Item("OWNERID"))
            ElseIf e.Item.Name = "mnuImportDocs" Then
                Path = CStr(trvExplorer.FocusedNode.Item(trvExplorer.Columns("Path")).ToString())
                prevFocusNode = trvExplorer.FocusedNode.ParentNode
                parfname = CStr(trvExplorer.FocusedNode.Item("SEID"))
                pid = CStr(trvExplorer.FocusedNode.Item("OWNERID"))
            Else
                ' For popup items, blnClickOnGrid tells whether the popup was opened over the grid
                ' or over the tree.
                If blnClickOnGrid = False Then
                    Path = CStr(trvExplorer.FocusedNode.Item(trvExplorer.Columns("Path")).ToString())
                    prevFocusNode = trvExplorer.FocusedNode.ParentNode
                    parfname = CStr(trvExplorer.FocusedNode.Item("SEID"))
                    pid = CStr(trvExplorer.FocusedNode.Item("OWNERID"))
                Else
                    ' A grid row is used only when its Path cell holds a value; a DBNull path
                    ' falls back to the tree's focused node.
                    If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path"))) = False Then
                        Path = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("Path")))
                        ' The grid row path keeps the focused tree node itself, while the tree
                        ' paths keep its parent.
                        prevFocusNode = trvExplorer.FocusedNode
                        parfname = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "SEID"))
                        pid = CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNERID"))
                    Else
                        Path = CStr(trvExplorer.FocusedNode.Item(trvExplorer.Columns("Path")).ToString())
                        prevFocusNode = trvExplorer.FocusedNode.ParentNode
                        parfname = CStr(trvExplorer.FocusedNode.Item("SEID"))
                        pid = CStr(trvExplorer.FocusedNode.Item("OWNERID"))
                    End If

                End If
            End If

            ' Takes the segment after the last backslash, so "C:\x\FD12" gives "FD12", whose first
            ' two characters "FD" let the import go on. Any other prefix exits silently. A segment
            ' shorter than two characters throws, and the Catch logs it.
            Dim checkvalue As String = Path.ToString.Substring(Path.LastIndexOf("\") + 1)
            Dim checkfn_fd As String = checkvalue.Substring(0, 2)
            If checkfn_fd <> "FD" Then Exit Sub
            ' Existence is checked on the path's file name without its extension. A missing folder
            ' shows message A44 and stops.
            If IsFileFolderExist(System.IO.Path.GetFileNameWithoutExtension(Path)) = False Then
                XtraMessageBox.Show(Message("A44"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The NEWFILE right is checked against the folder's SEID and owner. A refusal shows
            ' message A49 instead of the dialog.
            If FileFolderRight(parfname, pid, RIGHT.NEWFILE, Nothing, Nothing) = True Then
                frmImport = New frmAddFileFolder(Path, True)
                ' blnActivate stays True only while the modal import dialog is open.
                blnActivate = True
                frmImport.ShowDialog()
                blnActivate = False
                ' The tree is refreshed only when the selected tab is not the search tab, so
                ' search results are left as they are.
                If tcmain.SelectedTabPage.Tag <> "<Search>" Then
                    RefreshTree(trvExplorer.FocusedNode)
                End If
            Else
                XtraMessageBox.Show(Message("A49"), GalbeRio.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        Catch excep As Exception
            GalbeRio.ModMain.WriteLog(excep.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(excep.ToString)
        Finally
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies the two saved split values: element 0 is the tree dock width and element 1 is the
    ''' right splitter's distance from the form's right edge. For example, a form width of 1200 and
    ''' a value of 300 put the splitter at 900. arrspcLeftRight must already be filled, as LoadMain
    ''' does just before calling this.
    ''' </summary>
    Public Sub setPanelWidths()
        Try
            DockPanelTree.Width = CInt(arrspcLeftRight(0))
            spiltright.Left = Me.Width - Convert.ToInt32(arrspcLeftRight(1))
        Catch excep As Exception
            GalbeRio.ModMain.WriteLog(excep.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(excep.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets blnExit when Windows asks to end the session. Every message, including that one, is
    ''' still passed to the base WndProc afterwards, so default handling is kept.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Try
            Select Case m.Msg
                Case WM_QUERYENDSESSION
                    blnExit = True
            End Select
        Catch expection As Exception
            If GalbeRio.ModMain.show_error Then MessageBox.Show(expection.ToString)
        End Try
        MyBase.WndProc(m)
    End Sub


    ''' <summary>
    ''' Adds one theme-menu item per registered skin. The skin is applied to an off-screen button to
    ''' draw its preview glyph. The caption and tag hold the skin name, and looknfeel_item_click
    ''' reads the caption.
    ''' </summary>
    Private Sub Addskins()
        Dim skinButton As New DevExpress.XtraEditors.SimpleButton
        Try
            Dim item As DevExpress.XtraBars.BarButtonItem
            ' The same skinButton is restyled on each pass, so each glyph is drawn before the next
            ' skin is set.
            For Each skin As SkinContainer In SkinManager.Default.Skins
                skinButton.LookAndFeel.SetSkinStyle(skin.SkinName)
                item = New DevExpress.XtraBars.BarButtonItem(barMain, False)
                item.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
                item.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
                item.Tag = skin.SkinName
                item.Caption = skin.SkinName
                item.Glyph = GetSkinImage(skinButton, 32, 17, 2)
                AddHandler item.ItemClick, AddressOf looknfeel_item_click
                BarSubItemTheme.AddItem(item)
            Next


        Catch excep As Exception
            GalbeRio.ModMain.WriteLog(excep.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(excep.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the clicked skin by its caption and then saves the name under the Skin value of the
    ''' local-machine key. If opening that key for writing fails, the skin is already applied and
    ''' the exception is only logged.
    ''' </summary>
    Private Sub looknfeel_item_click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            DefaultLookAndFeel_Skins.LookAndFeel.SetSkinStyle(e.Item.Caption)
            strSkinName = e.Item.Caption
            Using objectkey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\NorlaRel", True)
                objectkey.SetValue("Skin", strSkinName)
            End Using
            change_skin()
        Catch excep As Exception
            GalbeRio.ModMain.WriteLog(excep.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(excep.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the empty area of vgdFlag the same colour as the right panel after a skin change.
    ''' </summary>
    Private Sub change_skin()
        vgdFlag.Appearance.Empty.BackColor = pnlGenRight.BackColor
    End Sub

    ''' <summary>
    ''' Paints the group panel and border across the whole bitmap, then paints a button inset by
    ''' indent on every side. With 32x17 and indent 2, the button rectangle is (2,2) sized 28x13. If
    ''' an exception occurs, the function returns Nothing.
    ''' </summary>
    Private Function GetSkinImage(ByVal button As DevExpress.XtraEditors.SimpleButton, ByVal width As Integer, ByVal height As Integer, ByVal indent As Integer) As System.Drawing.Bitmap
        Try
            Dim skinImage As New Bitmap(width, height)
            Using gr As Graphics = Graphics.FromImage(skinImage)
                Dim e As New DevExpress.Utils.Drawing.StyleObjectInfoArgs(New DevExpress.Utils.Drawing.GraphicsCache(gr))
                e.Bounds = New System.Drawing.Rectangle(0, 0, width, height)
                button.LookAndFeel.Painter.GroupPanel.DrawObject(e)
                button.LookAndFeel.Painter.Border.DrawObject(e)
                e.Bounds = New System.Drawing.Rectangle(indent, indent, width - indent * 2, height - indent * 2)
                button.LookAndFeel.Painter.Button.DrawObject(e)
            End Using
            Return skinImage
        Catch excep As Exception
            GalbeRio.ModMain.WriteLog(excep.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(excep.ToString)
        End Try
    End Function

    Public Sub LoadMain()
        Dim exportloc As String

        Try
            SkinSettings(strSkinName, DefaultLookAndFeel_Skins)
            ' Skins are added only while the theme submenu has at most one link, so calling
            ' LoadMain again does not duplicate them.
            If BarSubItemTheme.ItemLinks.Count <= 1 Then
                Addskins()
            End If
            trvTask.Columns(0).OptionsColumn.AllowSort = False
            ' Sorting is briefly allowed so the sort order can be cleared, then disabled, leaving
            ' the explorer column unsorted and locked.
            trvExplorer.Columns(0).OptionsColumn.AllowSort = True
            trvExplorer.Columns(0).SortOrder = System.Windows.Forms.SortOrder.None
            trvExplorer.Columns(0).OptionsColumn.AllowSort = False
            If blnSilent = False Then Me.Visible = True

            GetPersonalTasks()

            ' The reminder setting is compared with the exact string "False", while the settings
            ' below are lower-cased first.
            If getXml("donotpopupreminder") = "False" Then
                PendingReminder()
                tmrReminder.Enabled = True
            Else
                tmrReminder.Enabled = False
            End If

            If getXml("donotnotifytask") = "False" Then
                blnDonotNotifyTasks = False
            Else
                blnDonotNotifyTasks = True
            End If
            tmrCheckForNewTasks.Enabled = True
            ' Any value other than "false", including an empty one, turns the flag on.
            If getXml("SrchProf").ToLower = "false" Then
                blnsrchprof = False
            Else
                blnsrchprof = True
            End If
            If getXml("SrchTxt").ToLower = "false" Then
                blnsrchtxt = False
            Else
                blnsrchtxt = True
            End If
            If getXml("SrchCntnt").ToLower = "false" Then
                blnsrchcntn = False
            Else
                blnsrchcntn = True
            End If
            If getXml("showbtmpnl").ToLower = "false" Then
                blnshowbtmpnl = False
                mnuBtmPnl.Checked = False
            Else
                blnshowbtmpnl = True
                mnuBtmPnl.Checked = True
            End If
            ' The registry value Zval gates the idle timer. IdleInterval is stored in minutes and
            ' converted to seconds, so 5 becomes 300.
            Dim zKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\NorlaRel", False)
            Dim zVal As Object = zKey.GetValue("Zval")
            zKey.Close()
            If Convert.ToBoolean(zVal) = True Then
                If Convert.ToBoolean(getXml("SysIdle")) = True Then
                    tmrSystemIdle.Enabled = True
                    tmIdle = getXml("IdleInterval")
                    tmIdle = tmIdle * 60
                Else
                    tmrSystemIdle.Enabled = False
                End If
            Else
                tmrSystemIdle.Enabled = False
            End If
            strCheckoutFilePath = getXml("CheckoutPath")
            If strCheckoutFilePath = "" Then 'if new checkout location is empty, set it to default

                ' A failure to save the default path is ignored, and the in-memory path is still
                ' used.
                Try
                    strCheckoutFilePath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Melranex Checkout Folder\"
                    editXml("CheckoutPath", strCheckoutFilePath, False)
                Catch ex As Exception
                End Try
            End If


            exportloc = getXml("ExportLoc")
            strDefView = getXml("DefaultView")
            ' Stores this form's window handle under DVHandle in the same local-machine key.
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\NorlaRel", True)
            regKey.SetValue("DVHandle", Me.Handle)
            regKey.Close()
            ' GetHicon creates an unmanaged icon handle. It is cloned into a managed Icon and then
            ' released with DestroyIcon, so the clone alone backs the tray icon.
            Dim icoIcon As Bitmap = New Bitmap(objMain.imgNotifyIcon.Images.Item("AppIcon"))
            Dim Hicon As IntPtr = icoIcon.GetHicon()
            dvNotify.Icon = CType(System.Drawing.Icon.FromHandle(Hicon).Clone(), System.Drawing.Icon)
            DestroyIcon(Hicon)
            Filling_ImageCombo_AssgintoTree()
            objtree = New clsTree
            objtree.InitMainNodeLC(blnLC)
            objtree.InitWatchFolderNode()
            objtree.InitMainNodeDV()
            setModuleContext("Explorer")
            MenuEnableDisable("DV", "S", "0", "0", "T", "E", "N")

            ' mainwinsize holds height,width,x,y,maximized. A maximized value of 1, or a zero
            ' height and width, maximizes the form. "600,800,10,20,0" gives Size(800,600) at
            ' (10,20).
            winSize = getXml("mainwinsize").Split(",")
            If winSize(0) <> "" Then
                If winSize(4) = 1 OrElse (winSize(0) = 0 And winSize(1) = 0) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.WindowState = FormWindowState.Normal
                    Me.Size = New Size(winSize(1), winSize(0))
                    Me.Location = New Point(winSize(2), winSize(3))
                End If
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            ' Column widths and panel splits are read here so setPanelWidths has its values.
            arrColumnWidth = getXml("ColumnWidth").ToString.Split(",")
            arrspcLeftRight = getXml("spcLeftRight").ToString().Split(",")
            setPanelWidths()

            Filling_FlagImages()
2:          AddTabPage()
            FillTabPage()
            SetRecyclebinIcon()
            StartDropFolder(getXml("DropFolder"), getXml("DropLoc"))
            StartPDFPrintWatcher(True)
            RefreshEmailAlertFlags()

            DisableTaskMenu()
            MenuEnableDisable("DV", "S", "0", "0", "T", "E", "N")
            ' The company name comes from the setting table and is shown in the status bar.
            StrCompanyName = objDB.cmdExecuteScalar("select CompanyName from setting", False)
            barStaticCoName.Caption = StrCompanyName

            vgdFlag.RepositoryItems.Add(imgflagVgd)
            imgflagVgd.ReadOnly = True
            ' The first button of the flag image editor is removed when any exist, which leaves
            ' the read-only editor display-only.
            If imgflagVgd.Buttons.Count Then
                imgflagVgd.Buttons.RemoveAt(0)
            End If
            vgdFlag.Appearance.Empty.BackColor = pnlGenRight.BackColor

            ' Five export items named tbtnExportLoc1 to tbtnExportLoc5 are created, each routed to
            ' BaritemExport_click. That handler reads the folder from the item caption.
            Dim btnexp1 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem(barMain, False)
            btnexp1.ButtonStyle = BarButtonStyle.Default
            btnexp1.PaintStyle = BarItemPaintStyle.Caption
            btnexp1.Name = "tbtnExportLoc1"

            AddHandler btnexp1.ItemClick, AddressOf BaritemExport_click
            Dim btnexp2 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem(barMain, False)
            btnexp2.ButtonStyle = BarButtonStyle.Default
            btnexp2.PaintStyle = BarItemPaintStyle.Caption
            btnexp2.Name = "tbtnExportLoc2"

            AddHandler btnexp2.ItemClick, AddressOf BaritemExport_click
            Dim btnexp3 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem(barMain, False)
            btnexp3.ButtonStyle = BarButtonStyle.Default
            btnexp3.PaintStyle = BarItemPaintStyle.Caption
            btnexp3.Name = "tbtnExportLoc3"

            AddHandler btnexp3.ItemClick, AddressOf BaritemExport_click
            Dim btnexp4 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem(barMain, False)
            btnexp4.ButtonStyle = BarButtonStyle.Default
            btnexp4.PaintStyle = BarItemPaintStyle.Caption
            btnexp4.Name = "tbtnExportLoc4"

            AddHandler btnexp4.ItemClick, AddressOf BaritemExport_click
            Dim btnexp5 As DevExpress.XtraBars.BarButtonItem = New DevExpress.XtraBars.BarButtonItem(barMain, False)
            btnexp5.ButtonStyle = BarButtonStyle.Default
            btnexp5.PaintStyle = BarItemPaintStyle.Caption
            btnexp5.Name = "tbtnExportLoc5"

            AddHandler btnexp5.ItemClick, AddressOf BaritemExport_click

            ' Export locations are separated by "?". Only the first five entries are examined;
            ' missing folders and duplicates are skipped.
            Dim allLoc() = exportloc.Split("?")
            If allLoc.Count = 0 Then
                strloc.Add(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
                strloc.Add(Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))
            Else
                For i = 0 To allLoc.Length - 1 Step 1
                    If System.IO.Directory.Exists(allLoc(i)) Then
                        If strloc.Contains(allLoc(i)) = False Then
                            strloc.Add(allLoc(i))
                        End If
                    End If
                    If i >= 4 Then
                        Exit For
                    End If
                Next
                ' If no saved location survives, the list falls back to the Desktop and Documents
                ' folders.
                If strloc.Count = 0 Then
                    strloc.Add(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
                    strloc.Add(Environment.GetFolderPath(System.Environment.SpecialFolder.Personal))
                End If
            End If
            PDF_Printing_Startup()
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' popFolder lets the user browse, runs frmExport, opens the folder and pushes it to the front
    ''' of strloc. Other items treat the caption after its first three characters as the folder, so
    ''' a caption "1. D:\Out" yields "D:\Out".
    ''' </summary>
    Private Sub BaritemExport_click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Try
            If e.Item.Name = "popFolder" Then
                blnShowProgresbar = False

                folDlg = New FolderBrowserDialog
                Dim Dlg As DialogResult = folDlg.ShowDialog()
                ' folDlg stays assigned while frmExport is shown and is cleared only after the
                ' export finishes.
                If Dlg = Windows.Forms.DialogResult.OK Then
                    objExport = New frmExport
                    objExport.ShowDialog()
                    objExport = Nothing
                    If blnFailExport = False Then
                        System.Diagnostics.Process.Start(folDlg.SelectedPath)
                        Application.DoEvents()
                        If strloc.Contains(folDlg.SelectedPath) = False Then
                            ' The recent list holds at most five folders. [A,B,C,D,E] plus F drops
                            ' E, appends a blank and shifts each entry down one, giving
                            ' [F,A,B,C,D].
                            If strloc.Count >= 5 Then
                                strloc.RemoveAt(4)
                            End If

                            strloc.Add("")

                            For i = strloc.Count - 1 To 0 Step -1
                                If i <> 0 Then
                                    strloc.Item(i) = strloc.Item(i - 1)
                                Else
                                    strloc.Item(0) = folDlg.SelectedPath
                                End If
                            Next
                        End If
                    Else
                        ' A failed export only resets the flag and opens nothing.
                        blnFailExport = False
                    End If
                End If
                folDlg = Nothing

            Else

                If IO.Directory.Exists(e.Item.Caption.Substring(3)) Then
                    blnShowProgresbar = False
                    folDlg = New FolderBrowserDialog
                    ' For a known location, the path is preset on folDlg without showing the
                    ' dialog.
                    folDlg.SelectedPath = e.Item.Caption.Substring(3)

                    objExport = New frmExport
                    objExport.ShowDialog()
                    objExport = Nothing
                    If blnFailExport = False Then
                        System.Diagnostics.Process.Start(folDlg.SelectedPath)
                        Application.DoEvents()
                    Else
                        blnFailExport = False
                    End If
                Else
                    ' A stale location shows message A264 and lets the user pick another folder.
                    ' The stale path is then removed from strloc whether or not the new export
                    ' ran.
                    XtraMessageBox.Show(Message("A264"), GalbeRio.ModMain.strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK)
                    blnShowProgresbar = False
                    folDlg = New FolderBrowserDialog
                    Dim Dlg As DialogResult = folDlg.ShowDialog()
                    If Dlg = Windows.Forms.DialogResult.OK Then
                        objExport = New frmExport
                        objExport.ShowDialog()
                        objExport = Nothing
                        If blnFailExport = False Then
                            System.Diagnostics.Process.Start(folDlg.SelectedPath)
                            Application.DoEvents()
                            If strloc.Contains(folDlg.SelectedPath) = False Then
                                If strloc.Count >= 5 Then
                                    strloc.RemoveAt(4)
                                End If
                                strloc.Add("")

                                For i = strloc.Count - 1 To 0 Step -1
                                    If i <> 0 Then
                                        strloc.Item(i) = strloc.Item(i - 1)
                                    Else
                                        strloc.Item(0) = folDlg.SelectedPath
                                    End If
                                Next
                            End If
                        Else
                            blnFailExport = False
                        End If
                    End If
                    strloc.Remove(e.Item.Caption.Substring(3))
                    folDlg = Nothing
                End If

            End If
        Catch excep As Exception
            GalbeRio.ModMain.WriteLog(excep.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(excep.ToString)
        Finally
            ' The failure flag is cleared on every exit path, so the next export starts clean.
            blnFailExport = False
        End Try
    End Sub
End Class
End Namespace
