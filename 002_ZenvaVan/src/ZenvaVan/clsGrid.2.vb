' Fills the explorer grid for whatever node is focused in the main form's explorer tree. FillGrid
' first branches on the tag of the focused node's root (LC, WF or DV) and then on the node's own
' tag. It calls the matching fill routine, shows or hides the info, profile and bottom panels, and
' sets the selected tab's text and tag. GetWatchFolderDet is used for individual watch folders: it
' builds a grid table from WATCHFILEFOLDERSTRUCTURE rows, binds it to gdExplorer and sets up the
' icon and flag columns. After filling, FillGrid configures the grid columns and calls
' DateFormatColumn when not in thumbnail mode. All of this works through shared state: focNode,
' preNode, blnShowUPIcon, blnthumbnail, gvExplorer/lvexplorer and objMain.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.Collections
Imports DevExpress.XtraEditors

Imports System.ServiceProcess
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging
Imports OpenDialog

Namespace ZenvaVan
Partial Public Class clsGrid

#Region "Variable"

#End Region

    ''' <summary>
    ''' The branch is chosen from the tree's focused node, not from the argument. The argument
    ''' supplies the data for the fill routines and, in the LC and DV sections, the tab text and
    ''' tag.
    ''' </summary>
    Public Sub FillGrid(ByVal node As TreeListNode)

        Try

            ' With no focused node nothing changes, not even preNode.
            If Not objMain.trvExplorer.FocusedNode Is Nothing Then

                focNode = objMain.trvExplorer.FocusedNode
                Select Case focNode.RootNode.Tag
                    Case "LC"

                        ' The local-computer section hides the watch-folder info panel and the
                        ' bottom panel before any listing is filled.
                        objMain.pnlWFInfo.Visible = False
                        objMain.pnlWFInfo.SendToBack()
                        objMain.PnlBottom.Visible = False
                        Select Case focNode.Tag
                            Case "LC"
                                ' Every case wraps its fill in WaitCursor/DefaultCursorSB.
                                ' blnShowUPIcon only records whether the up-folder button should
                                ' be enabled; it is applied further down, and only in thumbnail
                                ' mode.
                                WaitCursor()
                                blnShowUPIcon = False
                                FillLocalComputer()
                                DefaultCursorSB()

                            Case "DT"
                                WaitCursor()
                                blnShowUPIcon = True
                                FillFolderLC(node)
                                DefaultCursorSB()

                            Case "MD"
                                WaitCursor()
                                blnShowUPIcon = True
                                FillFolderLC(node)
                                DefaultCursorSB()

                            Case "MC"
                                WaitCursor()
                                blnShowUPIcon = True
                                ' At level 1 the top level of the computer is listed; deeper nodes
                                ' are ordinary folders.
                                If node.Level = 1 Then
                                    FillMycomputer()
                                Else
                                    FillFolderLC(node)
                                End If

                                DefaultCursorSB()

                            Case "MN"
                                WaitCursor()
                                blnShowUPIcon = True
                                ' Both spellings of the path value lead to a clsEntireNetwork
                                ' enumeration, whose result list is passed with False.
                                If node("Path") = "Entire Network" OrElse node("Path") = "EntireNetwork" Then
                                    Dim objCls As New clsEntireNetwork(True)
                                    Dim alCls As New ArrayList
                                    alCls = objCls.EntireNetwork(node)
                                    MyNetworkPlace(alCls, False)

                                Else
                                    ' Any other network path is passed as a string together with
                                    ' its node.
                                    MyNetworkPlace(node("Path").ToString, node)
                                End If

                                DefaultCursorSB()

                            Case "MWN"
                                WaitCursor()
                                blnShowUPIcon = True
                                ' At level 4 the list is built from the display text of column 0
                                ' of each child node, not enumerated. Other levels are enumerated
                                ' and passed with True.
                                If node.Level = 4 Then
                                    Dim alCls As New ArrayList
                                    For Each n As Nodes.TreeListNode In node.Nodes
                                        alCls.Add(n.GetDisplayText(0))
                                    Next
                                    MyNetworkPlace(alCls, False)
                                Else
                                    Dim objCls As New clsEntireNetwork(True)
                                    Dim alCls As New ArrayList
                                    alCls = objCls.EntireNetwork(node)
                                    MyNetworkPlace(alCls, True)
                                End If


                                DefaultCursorSB()
                        End Select

                        ' The tab caption comes from the node's Folder column and the tab tag from
                        ' its Path column.
                        objMain.tcmain.SelectedTabPage.Text = node.GetDisplayText("Folder")
                        objMain.tcmain.SelectedTabPage.Tag = node("Path")

                    Case "WF"

                        WaitCursor()
                        Select Case focNode.Tag
                            Case "WF"
                                blnShowUPIcon = False
                                FillWatchFolder(node)
                                ' The WF root expands after filling, so its child nodes show in
                                ' the tree.
                                focNode.Expanded = True
                                objMain.tcmain.SelectedTabPage.Tag = "WF"

                            Case "SW"

                                blnShowUPIcon = False
                                FillLocalWF(node)
                                objMain.tcmain.SelectedTabPage.Tag = "SW"

                            Case "DW"

                                blnShowUPIcon = False
                                fillserverWF(node)
                                objMain.tcmain.SelectedTabPage.Tag = "DW"

                            ' Any other tag under the WF root is treated as one watch folder. The
                            ' grid is filled from the database or disk, then the info panel is
                            ' brought to the front, initialised and shown.
                            Case Else
                                blnShowUPIcon = True
                                GetWatchFolderDet(node)
                                objMain.pnlWFInfo.BringToFront()
                                objMain.InitMainNodeDV_Batch()
                                objMain.pnlWFInfo.Visible = True

                        End Select

                        ' These run for every WF case. The caption comes from focNode here,
                        ' whereas the LC and DV sections use the node argument.
                        objMain.pnlProfile.Visible = False
                        objMain.PnlBottom.Visible = False
                        objMain.tcmain.SelectedTabPage.Text = focNode.GetDisplayText("Folder")
                        DefaultCursorSB()

                    Case "DV"

                        WaitCursor()
                        ' The DV section puts the profile panel in front. The bottom panel follows
                        ' the checked state of mnuBtmPnl.
                        objMain.pnlProfile.BringToFront()
                        objMain.pnlWFInfo.Visible = False
                        objMain.pnlWFInfo.SendToBack()
                        objMain.pnlProfile.Visible = True
                        If objMain.mnuBtmPnl.Checked = True Then
                            objMain.PnlBottom.Visible = True
                        Else
                            objMain.PnlBottom.Visible = False
                        End If

                        ' The root itself (level 0) gets FillMelranex; any deeper node gets a
                        ' folder-and-file listing.
                        If focNode.Level = 0 Then
                            FillMelranex()
                        Else
                            FillFoldersFiles(node)
                        End If

                        ' Only the node tagged DV expands and disables the up icon; every other
                        ' node under this root enables it.
                        If focNode.Tag = "DV" Then
                            focNode.Expanded = True
                            blnShowUPIcon = False
                        Else
                            blnShowUPIcon = True
                        End If
                        DefaultCursorSB()
                        objMain.tcmain.SelectedTabPage.Text = node.GetDisplayText("Folder")
                        objMain.tcmain.SelectedTabPage.Tag = node("Path")

                End Select
                ' preNode is updated even when the root tag matched no section.
                preNode = node
                ' In grid mode the Icon column is made captionless and fixed-width, then columns
                ' are set up per section and the dates are formatted. In thumbnail mode only the
                ' up-folder button is toggled.
                If Not blnthumbnail Then

                    gvExplorer.Columns("Icon").OptionsColumn.ShowCaption = False
                    gvExplorer.Columns("Icon").OptionsColumn.AllowSize = False

                    ' Only the last path segment is passed, e.g. "C:\Data\Reports" becomes
                    ' "Reports".
                    setGridColumns(Path.GetFileName(node("Path")))
                    hideGridColumns(focNode.RootNode.Tag)
                    DateFormatColumn()

                Else

                    If blnShowUPIcon = True Then
                        objMain.tbtnUpfolder.Enabled = True
                    Else
                        objMain.tbtnUpfolder.Enabled = False
                    End If

                End If
            End If
        Catch ex As Exception
            ' Errors are always logged; a message box appears only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' A node tag starting with "WD" marks a folder inside the stored structure, whose children are
    ''' listed by FOLDERHEADER. Any other tag is looked up as a WFID in WATCHFOLDER.
    ''' </summary>
    Public Sub GetWatchFolderDet(ByVal node As TreeListNode)
        Try
            Dim ds As New DataSet

            If node.Tag.ToString.StartsWith("WD") Then
                ' Single quotes are doubled so the value stays inside the SQL literal, e.g. O'Neil
                ' becomes O''Neil. Rows come back ordered by FFNAME.
                ds = objDB.cmdDataset("SELECT FFID, FOLDERHEADER, FFNAME, FFSIZE, CREATEDDATE, MODIFYDATE, ACCESSDATE, PHYSICALPATH, THUMBNAIL" & _
                          "  FROM WATCHFILEFOLDERSTRUCTURE WHERE FOLDERHEADER = '" & Replace(node.Tag.ToString, "'", "''") & "' order by FFNAME")
                ' GridTable supplies the column schema that every assignment below relies on.
                Dim mytable As DataTable = GridTable()

                Dim dRow As DataRow

                For i = 0 To ds.Tables(0).Rows.Count - 1
                    dRow = mytable.NewRow
                    dRow("Name") = ds.Tables(0).Rows(i)("FFNAME")
                    dRow("Path") = ds.Tables(0).Rows(i)("PHYSICALPATH")

                    ' An FFID starting with "WD" is a subfolder: it gets icon index 0 and Tag "b".
                    ' Anything else is a file: its icon comes from its extension and its Tag is
                    ' "c".
                    If ds.Tables(0).Rows(i)("FFID").StartsWith("WD") = True Then
                        dRow("Icon") = 0
                        dRow("Description") = ""
                        dRow("Created Date") = ds.Tables(0).Rows(i)("CREATEDDATE")
                        dRow("Modified Date") = ds.Tables(0).Rows(i)("MODIFYDATE")
                        dRow("Accessed Date") = ds.Tables(0).Rows(i)("ACCESSDATE")
                        dRow("Tag") = "b"
                    Else
                        Dim ext As String = Path.GetExtension(dRow("Name"))

                        dRow("Icon") = GetIconIDX(ext, 0, False)
                        dRow("Description") = ""
                        dRow("Created Date") = ds.Tables(0).Rows(i)("CREATEDDATE")
                        dRow("Modified Date") = ds.Tables(0).Rows(i)("MODIFYDATE")
                        dRow("Accessed Date") = ds.Tables(0).Rows(i)("ACCESSDATE")
                        dRow("Tag") = "c"
                    End If

                    dRow("ID") = ds.Tables(0).Rows(i)("FFID")
                    ' Every row gets the same placeholders: no checkout, flag index -1, and empty
                    ' paging fields.
                    dRow("Check Out") = DBNull.Value
                    ' The large icon is picked by the extension of the name, for folder rows as
                    ' well.
                    dRow("Thumbnail") = getLargeIcon(Path.GetExtension(dRow("Name")))

                    dRow("FLAGICON") = -1
                    dRow("Prev") = ""
                    dRow("Next") = ""
                    dRow("PageNo") = ""

                    mytable.Rows.Add(dRow)

                Next

                ' The command object held by objDB is disposed once the dataset has been read.
                objDB.sqlcmd.Dispose()

                ' The icon and flag repository items are added to the grid on every call, not just
                ' once.
                gdExplorer.DataSource = mytable
                gdExplorer.RepositoryItems.Add(iconCombo)

                ' The view field is refreshed from the grid's MainView and published as the main
                ' form's active view, so other code acts on the view now showing this table.
                If blnthumbnail Then
                    lvexplorer.OptionsBehavior.ScrollVisibility = True
                    lvexplorer = DirectCast(gdExplorer.MainView, LayoutView)
                    objMain.gvActiveView = lvexplorer
                Else
                    gvExplorer = DirectCast(gdExplorer.MainView, GridView)
                    objMain.gvActiveView = gvExplorer
                End If

                objMain.ActiveTable = mytable

                gdExplorer.RepositoryItems.Add(imgFlagRepo)

                ' Sorting on Tag puts "b" rows before "c" rows, so folders are listed above files.
                mytable.DefaultView.Sort = "Tag"

                If Not blnthumbnail Then
                    ' The editor is assigned while AllowEdit is True and AllowEdit is then
                    ' switched back off. Cells therefore draw the icon index through iconCombo but
                    ' stay read-only.
                    gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = True
                    gvExplorer.Columns("Icon").ColumnEdit = iconCombo
                    gvExplorer.Columns("Icon").OptionsColumn.AllowEdit = False
                    gvExplorer.Columns("Icon").VisibleIndex = 0

                    ' Version and Type exist in the table but are hidden for watch-folder
                    ' listings.
                    gvExplorer.Columns("Version").VisibleIndex = -1
                    gvExplorer.Columns("Type").VisibleIndex = -1

                    gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = True
                    gvExplorer.Columns("FLAGICON").ColumnEdit = imgFlagRepo
                    gvExplorer.Columns("FLAGICON").OptionsColumn.AllowEdit = False
                    ' The flag column sits right after Icon at position 1, drawn through
                    ' imgFlagRepo with no caption and a fixed width.
                    gvExplorer.Columns("FLAGICON").VisibleIndex = 1
                    gvExplorer.Columns("FLAGICON").OptionsColumn.ShowCaption = False
                    gvExplorer.Columns("FLAGICON").OptionsColumn.AllowSize = False

                End If

                ' The tab tag is taken from the focused node's Path, not from the node argument.
                objMain.tcmain.SelectedTabPage.Tag = focNode("Path")

            Else

                ' A non-"WD" tag is taken to be a watch-folder id.
                ds = objDB.cmdDataset("Select * from WATCHFOLDER WHERE WFID = '" & Replace(node.Tag.ToString, "'", "''") & "'")


                If ds.Tables(0).Rows.Count > 0 Then
                    ' When LOCAL_GLOBALWATCHFOLDER is False the folder is read from disk via
                    ' FillFolderLC. Otherwise its contents come from the stored structure. If no
                    ' WATCHFOLDER row matches, the grid is left unchanged.
                    If ds.Tables(0).Rows(0)("LOCAL_GLOBALWATCHFOLDER") = False Then
                        FillFolderLC(node)

                    Else

                        ' The subquery finds the FFID of the entry whose FFNAME equals node column
                        ' 0 and whose PHYSICALPATH equals column 1; its children are listed. No
                        ' match gives an empty grid. If more than one entry matches, SQL Server
                        ' raises an error, which the Catch below logs.
                        ds = objDB.cmdDataset("SELECT FFID, FOLDERHEADER, FFNAME, FFSIZE, CREATEDDATE, MODIFYDATE, ACCESSDATE, PHYSICALPATH, THUMBNAIL " & _
                                      " FROM WATCHFILEFOLDERSTRUCTURE WHERE     (FOLDERHEADER =  (SELECT FFID FROM WATCHFILEFOLDERSTRUCTURE AS WATCHFILEFOLDERSTRUCTURE_1 " & _
                                      " WHERE (FFNAME = '" & Replace(node(0).ToString, "'", "''") & "') AND (PHYSICALPATH = '" & Replace(node(1).ToString, "'", "''") & "'))) ORDER BY FFNAME")


                        ' The rows are built and the grid is set up exactly as in the "WD" branch:
                        ' folders first with Tag "b", files with Tag "c".
                        Dim mytable As DataTable = GridTable()

                        Dim dRow As DataRow

                        For i = 0 To ds.Tables(0).Rows.Count - 1
                            dRow = mytable.NewRow
                            dRow("Name") = ds.Tables(0).Rows(i)("FFNAME")
                            dRow("Path") = ds.Tables(0).Rows(i)("PHYSICALPATH")

                            If ds.Tables(0).Rows(i)("FFID").StartsWith("WD") = True Then
                                dRow("Icon") = 0
                                dRow("Description") = ""
                                dRow("Created Date") = ds.Tables(0).Rows(i)("CREATEDDATE")
                                dRow("Modified Date") = ds.Tables(0).Rows(i)("MODIFYDATE")
                                dRow("Accessed Date") = ds.Tables(0).Rows(i)("ACCESSDATE")
                                dRow("Tag") = "b"
                            Else
                                Dim ext As String = Path.GetExtension(dRow("Name"))

                                dRow("Icon") = GetIconIDX(ext, 0, False)
                                dRow("Description") = ""
                                dRow("Created Date") = ds.Tables(0).Rows(i)("CREATEDDATE")
                                dRow("Modified Date") = ds.Tables(0).Rows(i)("MODIFYDATE")
                                dRow("Accessed Date") = ds.Tables(0).Rows(i)("ACCESSDATE")
                                dRow("Tag") = "c"
                            End If

                            dRow("ID") = ds.Tables(0).Rows(i)("FFID")
                            dRow("Check Out") = DBNull.Value
                            dRow("Thumbnail") = getLargeIcon(Path.GetExtension(dRow("Name")))

                            dRow("FLAGICON") = -1
                            dRow("Prev") = ""
                            dRow("Next") = ""
                            dRow("PageNo") = ""

                            mytable.Rows.Add(dRow)

                        Next

                        objDB.sqlcmd.Dispose()

                        gdExplorer.DataSource = mytable
                        gdExplorer.RepositoryItems.Add(iconCombo)

                        If blnthumbnail Then
                            lvexplorer.OptionsBehavior.ScrollVisibility = True
                            lvexplorer = DirectCast(gdExplorer.MainView, LayoutView)
                            objMain.gvActiveView = lvexplorer
                        Else
                            gvExplorer = DirectCast(gdExplorer.MainView, GridView)
                            objMain.gvActiveView = gvExplorer
                        End If

                        objMain.ActiveTable = mytable

                        gdExplorer.RepositoryItems.Add(imgFlagRepo)

                        mytable.DefaultView.Sort = "Tag"

                        If Not blnthumbnail Then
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
                    End If
                End If
                ' This runs whether or not a WATCHFOLDER row was found.
                objMain.tcmain.SelectedTabPage.Tag = focNode("Path")
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Format "g" shows the short date followed by the short time of the current culture. If any of
    ''' the three columns is missing, the exception is caught and logged, and the remaining columns
    ''' are left unformatted.
    ''' </summary>
    Public Sub DateFormatColumn()
        Try

            gvExplorer.Columns("Created Date").DisplayFormat.FormatType = FormatType.DateTime
            gvExplorer.Columns("Created Date").DisplayFormat.FormatString = "g"

            gvExplorer.Columns("Modified Date").DisplayFormat.FormatType = FormatType.DateTime
            gvExplorer.Columns("Modified Date").DisplayFormat.FormatString = "g"

            gvExplorer.Columns("Accessed Date").DisplayFormat.FormatType = FormatType.DateTime
            gvExplorer.Columns("Accessed Date").DisplayFormat.FormatString = "g"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
