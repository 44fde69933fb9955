' Fills the explorer grid with rows built on the table that GridTable returns: the subfolders and
' files under a tree node's path, a single "Collect Folders" row, or watch-folder records read
' from the database. Each filler binds gdExplorer and objMain.ActiveTable to the same table, then
' sets objMain.gvActiveView to either the detail grid view (with icon and flag editors) or, in
' thumbnail mode, the layout view. Folder rows carry Tag "b" and file rows Tag "c". Thumbnail
' filling reads that tag from the active view, on objMain's thread. A helper strips duplicate rows
' from a table.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports dvBase.clsMain
Imports System.Threading
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports GalbeRio.Convertion
Imports GalbeRio.ModMain
Imports System.Data.OleDb

#End Region

Namespace ZenvaVan

Partial Public Class clsGrid

#Region "Function for Table Structure"

    ''' <summary>
    ''' Lists the directory in node("Path") into the grid: its subfolders first, as Tag "b" rows
    ''' using image 0, then its files, as Tag "c" rows with size and icon. It binds the result in
    ''' the Finally block whether or not listing succeeded.
    ''' </summary>
    Private Sub FillFolderLC(ByVal node As TreeListNode)
        Dim di As DirectoryInfo
        Dim dr As DataRow
        Dim dt As DataTable = Nothing
        Dim ext As String
        Dim fi As FileInfo
        Dim fileList() As String
        Dim sFilePath As String
        Dim sz As String
        Dim strFullPath As String

        Try
            ' Created before any disk access, so the Finally block can bind the rows added before
            ' an exception. If GridTable itself throws, dt stays Nothing and that Nothing is what
            ' gets bound.
            dt = GridTable()

            fileList = Directory.GetDirectories(CStr(node("Path")))
            For Each sFilePath In fileList

                di = New DirectoryInfo(sFilePath)

                ' When ShowHiddenFolder is 2, two more attribute tests apply. They drop folders
                ' whose attributes are exactly Directory|Hidden or Directory|Hidden|ReadOnly.
                ' Otherwise only the first comparison filters.
                If ShowHiddenFolder = 2 Then
                    If (di.Attributes <> "&H2416") And _
                        (di.Attributes <> (FileAttributes.Directory Or FileAttributes.Hidden)) And _
                       (di.Attributes <> (FileAttributes.Directory Or FileAttributes.Hidden Or FileAttributes.ReadOnly)) Then

                        ' Under the root tagged "WF", the folder named BackupData_Docsvault is
                        ' left out of the listing. Under any other root it is shown.
                        If Not (node.RootNode.Tag = "WF" AndAlso di.Name = "BackupData_Docsvault") Then
                            dr = dt.NewRow()
                            dr("Name") = di.Name
                            dr("Created Date") = di.CreationTime
                            dr("Modified Date") = di.LastWriteTime
                            dr("Accessed Date") = di.LastAccessTime
                            dr("Path") = sFilePath
                            dr("Icon") = 0
                            dr("Tag") = "b"
                            dr("ID") = di.Name
                            dr("Thumbnail") = objMain.imglstMain.Images(0)
                            dr("FLAGICON") = -1

                            dt.Rows.Add(dr)
                        End If
                    End If
                Else
                    ' Same row as the branch above, but only the single attribute comparison
                    ' decides whether the folder is listed.
                    If (di.Attributes <> "&H2416") Then
                        If Not (node.RootNode.Tag = "WF" AndAlso di.Name = "BackupData_Docsvault") Then
                            dr = dt.NewRow()
                            dr("Name") = di.Name
                            dr("Created Date") = di.CreationTime
                            dr("Modified Date") = di.LastWriteTime
                            dr("Accessed Date") = di.LastAccessTime
                            dr("Path") = sFilePath
                            dr("Icon") = 0
                            dr("Tag") = "b"
                            dr("ID") = di.Name
                            dr("Thumbnail") = objMain.imglstMain.Images(0)
                            dr("FLAGICON") = -1

                            dt.Rows.Add(dr)
                        End If
                    End If
                End If
                di = Nothing
            Next

            ' Files are appended after all folders, so folders come first in the table's own row
            ' order.
            fileList = Directory.GetFiles(CStr(node("Path")))

            For Each sFilePath In fileList

                dr = dt.NewRow

                fi = New FileInfo(sFilePath)
                dr("Name") = fi.Name

                dr("Size") = fi.Length
                sz = CStr(fi.Length)
                ' Converts bytes to whole KB with CInt, which rounds half to even. For example,
                ' 1536 bytes gives 1.5 and shows "2 KB", while 2560 bytes gives 2.5 and shows "2
                ' KB".
                sz = CInt(Val(sz) / 1024).ToString + " KB"
                ' Anything that rounds to zero is shown as "1 KB". This includes empty files and
                ' 512 bytes (0.5 rounds to 0).
                If sz = "0 KB" Then
                    dr("Display Size") = "1 KB"
                Else
                    dr("Display Size") = sz
                End If

                fi.GetType()
                ext = fi.Extension

                ' This extension-based index is overwritten two lines later by GetLocalIcon, so
                ' the stored icon is whatever GetLocalIcon returns for the full path.
                dr("Icon") = GetIconIDX(ext)

                strFullPath = fi.FullName

                'Local Icon Change
                dr("Icon") = GetLocalIcon(fi.FullName)

                dr("Created Date") = fi.CreationTime
                dr("Modified Date") = fi.LastWriteTime
                dr("Accessed Date") = fi.LastAccessTime
                dr("Path") = sFilePath
                dr("ID") = fi.Name
                dr("Tag") = "c"

                ' File thumbnails start empty. addthumbnail_Function fills them later, only in
                ' thumbnail mode, after the table is bound.
                dr("Thumbnail") = DBNull.Value

                dr("FLAGICON") = -1
                dt.Rows.Add(dr)
                fi = Nothing
            Next
        Catch ex As Exception
            ' Every exception is logged. Only two messages get a user dialog: the exact "device is
            ' not ready" text, and a message starting with "Could not find a part of the path",
            ' which shows message A112.
            WriteLog(ex.ToString)
            If ex.Message.Trim = "The device is not ready." Then
                XtraMessageBox.Show(ex.Message.Trim, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf ex.Message.StartsWith("Could not find a part of the path", StringComparison.Ordinal) Then
                XtraMessageBox.Show(Message("A112"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            If show_error Then MsgBox(ex.ToString)
        Finally
            ' Runs even after an exception, so the grid always shows the latest table and
            ' ActiveTable stays in step with it.
            gdExplorer.DataSource = dt
            objMain.ActiveTable = dt
            gdExplorer.RepositoryItems.Add(iconCombo)
            gdExplorer.RepositoryItems.Add(iconCombo)

            If blnthumbnail = False Then

                gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                gvExplorer.Columns("Icon").VisibleIndex = 0

            End If

            gdExplorer.RepositoryItems.Add(imgFlagRepo)
            If blnthumbnail = False Then
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                ' AllowEdit is switched on only while the flag editor is attached and then off
                ' again, so the column keeps its image editor but cannot be edited.
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = -1
                objMain.gvActiveView = gvExplorer
            Else
                ' In thumbnail mode the grid's main view becomes the active view. Thumbnail work
                ' then starts on a separate thread running cr, after DoEvents lets the newly bound
                ' view paint.
                lvexplorer.OptionsBehavior.ScrollVisibility = -1
                lvexplorer = gdExplorer.MainView
                objMain.gvActiveView = lvexplorer
                System.Windows.Forms.Application.DoEvents()
                Dim pt As New Thread(AddressOf cr)
                pt.Start()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs addthumbnail_Function through objMain.Invoke, so the grid cells are updated on the
    ''' form's own thread even when this is called from the worker thread.
    ''' </summary>
    Private Function display_Safe()
        objaddthumbnail = New addthumbnail(AddressOf addthumbnail_Function)
        objMain.Invoke(objaddthumbnail)
    End Function

    ''' <summary>
    ''' Walks every row of the active view and fills the Thumbnail cell of file rows. It uses a
    ''' generated image in thumbnail mode, and the extension's large icon otherwise or when
    ''' generation returns nothing. Errors are logged and end the walk.
    ''' </summary>
    Private Function addthumbnail_Function()

        Try
            For i As Integer = 0 To objMain.gvActiveView.RowCount - 1
                Dim sFilePath As String
                Dim extension As String
                sFilePath = objMain.gvActiveView.GetRowCellValue(i, "Path")
                extension = System.IO.Path.GetExtension(sFilePath)
                ' Only Tag "c" rows (files) are touched. Folder rows keep the image given when
                ' they were added.
                If objMain.gvActiveView.GetRowCellValue(i, "Tag") = "c" Then
                    If blnthumbnail = True Then
                        Dim bytTmp As Byte()
                        ' Size comes from WT and HT. A Nothing result means no image could be
                        ' made, and the large icon for the extension is used instead.
                        bytTmp = CreateThumbnailNew(sFilePath, WT, HT, 0, 1)
                        If Not bytTmp Is Nothing Then
                            objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", DevExpress.XtraEditors.Controls.ByteImageConverter.FromByteArray(bytTmp))
                        Else
                            Dim tmpIcon = getLargeIcon(extension)
                            objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", tmpIcon)
                        End If

                    Else
                        Dim tmpIcon = getLargeIcon(extension)
                        objMain.gvActiveView.SetRowCellValue(i, "Thumbnail", tmpIcon)
                    End If
                End If

                ' Lets the form repaint and handle input after each row, since the whole loop runs
                ' on the UI thread.
                Application.DoEvents()
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Shows a single "Collect Folders" row (Tag "b", icon 23) and binds it like FillFolderLC,
    ''' without starting thumbnail work. Exceptions are ignored silently, and the Finally block
    ''' still binds the table.
    ''' </summary>
    Private Sub FillWatchFolder(ByVal node As TreeListNode)
        Dim dr As DataRow
        Dim dt As DataTable = Nothing
        Try
            dt = GridTable()
            dr = dt.NewRow()
            dr("Name") = "Collect Folders"
            dr("Tag") = "b"
            dr("Icon") = 23
            ' The thumbnail uses the same image-list index as the Icon value just stored, so the
            ' two always match.
            dr("Thumbnail") = objMain.imglstMain.Images(dr("Icon"))
            dr("FLAGICON") = -1
            dt.Rows.Add(dr)
        Catch ex As Exception
        Finally
            gdExplorer.DataSource = dt
            objMain.ActiveTable = dt
            gdExplorer.RepositoryItems.Add(iconCombo)
            If blnthumbnail = False Then

                gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                gvExplorer.Columns("Icon").VisibleIndex = 0
            End If

            gdExplorer.RepositoryItems.Add(imgFlagRepo)

            If blnthumbnail = False Then
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = -1

                objMain.gvActiveView = gvExplorer
            Else
                objMain.gvActiveView = lvexplorer
                lvexplorer.OptionsBehavior.ScrollVisibility = -1
                lvexplorer = gdExplorer.MainView
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Lists the current user's local watch folders for this computer, sorted by folder name, as
    ''' Tag "b" briefcase rows whose ID is the WFID. It binds them, names the selected tab "Collect
    ''' Folders" and sets up the detail view's columns.
    ''' </summary>
    Public Sub FillLocalWF(ByVal node As TreeListNode)

        Try
            Dim dt As DataTable
            Dim dr As DataRow
            Dim dst As New DataSet

            ' Single quotes in the user id and computer name are doubled before they go into the
            ' SQL text. LOCAL_GLOBALWATCHFOLDER = 0 selects the local entries.
            dst = objDB.cmdDataset("SELECT WFID,FOLDERNAME,FOLDERPATH,DESCRIPTION FROM WATCHFOLDER WHERE USERID = '" + Replace(strUserId.ToString, "'", "''") + "' AND LOCAL_GLOBALWATCHFOLDER = 0 and ComputerName = '" & Replace(strComputerName, "'", "''") & "' ORDER BY FOLDERNAME")

            dt = GridTable()

            For introw As Integer = 0 To dst.Tables(0).Rows.Count - 1

                dr = dt.NewRow()
                dr("Name") = dst.Tables(0).Rows(introw).Item("FOLDERNAME")
                dr("Path") = dst.Tables(0).Rows(introw).Item("FOLDERPATH")
                dr("Icon") = 26 ' Brief Case
                dr("Description") = dst.Tables(0).Rows(introw).Item("DESCRIPTION")
                dr("Created Date") = DBNull.Value
                dr("Modified Date") = DBNull.Value
                dr("Accessed Date") = DBNull.Value
                dr("Tag") = "b"
                dr("ID") = dst.Tables(0).Rows(introw).Item("WFID")
                dr("Check Out") = DBNull.Value
                ' Thumbnail reuses image 26, the same index stored in Icon, so the briefcase
                ' appears in both views.
                dr("Thumbnail") = objMain.imglstMain.Images(dr("Icon"))
                dr("FLAGICON") = -1
                dr("Prev") = ""
                dr("Next") = ""
                dr("PageNo") = ""
                dt.Rows.Add(dr)
            Next
            objDB.sqlcmd.Dispose()

            ' Remembers the focused tree node in preNode only when it sits under the root tagged
            ' "WF".
            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                preNode = objMain.trvExplorer.FocusedNode
            End If

            gdExplorer.DataSource = dt
            gdExplorer.RepositoryItems.Add(iconCombo)

            If blnthumbnail = True Then
                lvexplorer.OptionsBehavior.ScrollVisibility = -1
                lvexplorer = gdExplorer.MainView
                objMain.gvActiveView = lvexplorer
            Else
                gvExplorer = gdExplorer.MainView
                objMain.gvActiveView = gvExplorer
            End If

            objMain.ActiveTable = dt

            gdExplorer.RepositoryItems.Add(imgFlagRepo)

            objMain.tcmain.SelectedTabPage.Tag = "Collect Folders"
            objMain.tcmain.SelectedTabPage.Text = "Collect Folders"

            ' Icon Change
            If blnthumbnail = False Then
                ' Same editor setup as in FillFolderLC, but the flag column is made visible at
                ' index 1 with a fixed width, and the Version and Type columns are hidden.
                gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("Icon").VisibleIndex = 0
                gvExplorer.Columns("Version").VisibleIndex = -1
                gvExplorer.Columns("Type").VisibleIndex = -1

                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Server-side counterpart of FillLocalWF. It lists global watch folders
    ''' (LOCAL_GLOBALWATCHFOLDER = 1) not marked deleted, and stores WFID as a string in the ID
    ''' column.
    ''' </summary>
    Public Sub fillserverWF(ByVal node As TreeListNode)

        Try
            Dim dt As DataTable
            Dim dr As DataRow
            Dim dst As New DataSet
            ' Admins see every global watch folder. Other users see only folders that have a
            ' security entry for their own id or for a group they belong to, and DISTINCT keeps a
            ' folder from appearing twice when several entries match.
            If blnIsAdmin = True Then
                dst = objDB.cmdDataset("select distinct(wf.WFID),wf.FOLDERNAME,wf.FOLDERPATH,wf.DESCRIPTION from watchfolder wf where wf.LOCAL_GLOBALWATCHFOLDER = 1 and wf.WF_DELETED_MARKED='FALSE' ORDER BY wf.FOLDERNAME")
            Else
                dst = objDB.cmdDataset("select distinct(wf.WFID),wf.FOLDERNAME,wf.FOLDERPATH,wf.DESCRIPTION from watchfolder wf join watchfoldersecurity wfs on wfs.wfid=wf.wfid where wf.LOCAL_GLOBALWATCHFOLDER = 1 and (wfs.userid='" + Replace(strUserId.ToString, "'", "''") + "' or wfs.userid in(select groupid from usergroup where userid='" + Replace(strUserId.ToString, "'", "''") + "')) and  wf.WF_DELETED_MARKED='FALSE' ORDER BY wf.FOLDERNAME ")
            End If
            dt = GridTable()
            For introw As Integer = 0 To dst.Tables(0).Rows.Count - 1
                dr = dt.NewRow()
                dr("Name") = dst.Tables(0).Rows(introw).Item("FOLDERNAME")
                dr("Path") = dst.Tables(0).Rows(introw).Item("FOLDERPATH")
                dr("Icon") = 26 ' Brief Case
                dr("Description") = dst.Tables(0).Rows(introw).Item("DESCRIPTION")
                dr("Created Date") = DBNull.Value
                dr("Modified Date") = DBNull.Value
                dr("Accessed Date") = DBNull.Value
                dr("Tag") = "b"
                dr("ID") = dst.Tables(0).Rows(introw).Item("WFID").ToString
                dr("Check Out") = DBNull.Value
                Dim imgFolder As Image = objMain.imglstMain.Images(dr("Icon"))
                dr("Thumbnail") = imgFolder
                dr("FLAGICON") = -1
                dr("Prev") = ""
                dr("Next") = ""
                dr("PageNo") = ""
                dt.Rows.Add(dr)
            Next
            objDB.sqlcmd.Dispose()

            If objMain.trvExplorer.FocusedNode.RootNode.Tag = "WF" Then
                preNode = objMain.trvExplorer.FocusedNode
            End If
            gdExplorer.DataSource = dt
            gdExplorer.RepositoryItems.Add(iconCombo)

            If blnthumbnail = True Then
                lvexplorer.OptionsBehavior.ScrollVisibility = -1
                lvexplorer = gdExplorer.MainView

                objMain.gvActiveView = lvexplorer
            Else
                gvExplorer = gdExplorer.MainView
                objMain.gvActiveView = gvExplorer
            End If

            objMain.ActiveTable = dt

            gdExplorer.RepositoryItems.Add(imgFlagRepo)

            ' Icon Change
            If blnthumbnail = False Then
                gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("Icon").VisibleIndex = 0
                gvExplorer.Columns("Version").VisibleIndex = -1
                gvExplorer.Columns("Type").VisibleIndex = -1

                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)

        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Works on the passed table in place and returns the same instance. Any exception stops the
    ''' pass quietly and returns the table as it stands.
    ''' </summary>
    Private Function RemoveDuplicates(ByVal tbl As DataTable, _
                    ByVal keyColumns() As String) As DataTable
        Dim i As Integer = 0
        Try
            ' For each row i, FindDups supplies the rows to delete, judged by keyColumns.
            While i < tbl.Rows.Count - 1
                Dim dups() As DataRow = FindDups(tbl, i, keyColumns)
                ' After a removal the index is not advanced, so row i is checked again against the
                ' shortened table. The index moves on only when no rows come back.
                If dups.Length > 0 Then
                    ' Delete the duplicate rows
                    Dim dr As DataRow
                    For Each dr In dups
                        tbl.Rows.Remove(dr)
                    Next
                Else
                    i += 1
                End If
            End While
        Catch ex As Exception
        Finally

        End Try
        Return tbl
    End Function
#End Region

End Class

End Namespace
