' Sizes and arranges the cards of a DevExpress LayoutView that shows document thumbnails, saves
' the zoom trackbar's value per user and folder in the foldersetting table, and switches the view
' to carousel mode. The zoom handler finds the grid on the selected tab, or on the child tab
' control when that tab hosts "tcchild", updates the form-level trackvalue and persists it. It
' then calls setlayoutview_Columns with j = 1, which rebuilds the card sizes from trackvalue.
' setlayoutview_Columns also fills the form-level fields fieldPhoto, fieldNext, fieldprev and
' fieldpageno. Every handler writes exceptions to the log and shows them only when show_error is
' set.
Imports MelraNexApp
Imports MelraNexApp.ClsAuditTrial
Imports MelraNexApp.clsSQLDBOAudit
Imports GalbeRio
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.Win32
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Columns
Imports Microsoft.SqlServer.Management.Smo

Imports System.Net.Sockets
Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "DetailTab"

    ''' <summary>
    ''' Derives every size from trackvalue: the card is 1.7 × trackvalue wide and 2.2 × trackvalue
    ''' high. For example, trackvalue 100 gives a 170×220 card, a 170×202 thumbnail, a 150×18 page
    ''' number field and two 10×18 arrows. CInt rounds halves to even, so trackvalue 25 gives width
    ''' 42, not 43. With j = 0 it also hides the data columns, binds the picture editors, lays out
    ''' the navigation row and retitles the toolbar button. Any other j only resizes. The view must
    ''' contain the Thumbnail, Next, Prev and PageNo columns, otherwise the lookup fails and the
    ''' error is logged.
    ''' </summary>
    Public Sub setlayoutview_Columns(ByRef lvexplorerMain As DevExpress.XtraGrid.Views.Layout.LayoutView, Optional ByVal j As Integer = 0)
        ' Records whether BeginUpdate is open, so the catch block calls EndUpdate only to balance
        ' it. Without this, a failure after BeginUpdate would leave the view locked against
        ' redrawing.
        Dim updating As Boolean = False
        Try
            If lvexplorerMain Is Nothing Then Exit Sub
            Dim h As Integer
            Dim width, height As Integer
            ' Height in pixels of the navigation row (Prev, page number, Next) that sits under the
            ' thumbnail.
            height = 18
            WaitCursor()
            width = CInt(1.7 * trackvalue)
            h = CInt(2.2 * trackvalue)
            ' Batches all of the following layout changes into one redraw, which happens at
            ' EndUpdate.
            lvexplorerMain.BeginUpdate()
            updating = True
            lvexplorerMain.CardMinSize = New Size(width, h)
            ' The column lookups are stored in form-level fields, so the layout items stay
            ' reachable after this call returns.
            fieldPhoto = lvexplorerMain.Columns("Thumbnail").LayoutViewField
            fieldNext = lvexplorerMain.Columns("Next").LayoutViewField
            fieldprev = lvexplorerMain.Columns("Prev").LayoutViewField
            fieldpageno = lvexplorerMain.Columns("PageNo").LayoutViewField
            With fieldPhoto
                .TextVisible = False
                .Column.AppearanceCell.BackColor = Color.Transparent
                .SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                ' The thumbnail takes the full card width and the card height minus the 18-pixel
                ' row, so the photo and the row together fill CardMinSize. Equal Min and Max sizes
                ' under Custom constraints fix the item at that size.
                .MinSize = New Size(width, h - height)
                .MaxSize = New Size(width, h - height)
                .AllowHotTrack = True
            End With

            With fieldNext
                .TextVisible = False
                .Column.AppearanceCell.BackColor = Color.White
                .SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                ' The arrow items are fixed at 10 pixels wide, and the page number item is width −
                ' 20. The three items therefore add up exactly to the card width.
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, -2, 3, 0)
                .MinSize = New Size(10, height)
                .MaxSize = New Size(10, height)
                .AllowHotTrack = True
                .Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End With

            With fieldprev
                .Column.AppearanceCell.BackColor = Color.White
                .TextVisible = False
                .SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(-2, 0, 3, 0)
                .MinSize = New Size(10, height)
                .MaxSize = New Size(10, height)
                .AllowHotTrack = True
                .Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                .OptionsToolTip.ToolTip = "Previous Page"
            End With

            With fieldpageno
                .Column.AppearanceCell.BackColor = Color.White
                .TextVisible = False
                .SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
                .Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
                .Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 3, 0)
                ' The page number item fills whatever the two 10-pixel arrows leave: 150 pixels on
                ' a 170-pixel card. If trackvalue is below 12, width − 20 is negative.
                .MinSize = New Size(width - 20, height)
                .MaxSize = New Size(width - 20, height)
                .AllowHotTrack = False
                .Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                .Column.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            End With

            ' j = 0 is the default, used for the first setup of a view. Resize calls from the zoom
            ' handler pass 1 and skip this block.
            If j = 0 Then
                ' The toolbar button and the menu item now read "Details", so they offer a way
                ' back to the detail view while cards are shown.
                objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
                objMain.tbtnthumbnails.Caption = "Details"
                objMain.tbtnthumbnails.Hint = "Detail View"
                objMain.mnuThumbnails.Caption = "Details"
                objMain.tbtlv.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                objMain.stdocbarmain.Visible = True
                ' Each of the 31 named columns is hidden here, and Thumbnail alone is shown again
                ' below. Any column that is missing from the view throws an exception, which lands
                ' in the catch block.
                lvexplorerMain.Columns("Name").Visible = False
                lvexplorerMain.Columns("Description").Visible = False
                lvexplorerMain.Columns("Display Size").Visible = False
                lvexplorerMain.Columns("Created Date").Visible = False
                lvexplorerMain.Columns("Modified Date").Visible = False
                lvexplorerMain.Columns("Accessed Date").Visible = False
                lvexplorerMain.Columns("Path").Visible = False
                lvexplorerMain.Columns("Version").Visible = False
                lvexplorerMain.Columns("Icon").Visible = False
                lvexplorerMain.Columns("Check Out").Visible = False
                lvexplorerMain.Columns("Tag").Visible = False
                lvexplorerMain.Columns("Size").Visible = False
                lvexplorerMain.Columns("Type").Visible = False
                lvexplorerMain.Columns("ID").Visible = False
                lvexplorerMain.Columns("Thumbnail").Visible = False
                lvexplorerMain.Columns("Notes").Visible = False
                lvexplorerMain.Columns("LinkTo").Visible = False
                lvexplorerMain.Columns("Extension").Visible = False
                lvexplorerMain.Columns("Out By").Visible = False
                lvexplorerMain.Columns("PageCount").Visible = False
                lvexplorerMain.Columns("FLAGICON").Visible = False
                lvexplorerMain.Columns("FLAGNAME").Visible = False
                lvexplorerMain.Columns("SectionName").Visible = False
                lvexplorerMain.Columns("SectionID").Visible = False
                lvexplorerMain.Columns("FOLDERHEADERID").Visible = False
                lvexplorerMain.Columns("Prev").Visible = False
                lvexplorerMain.Columns("Next").Visible = False
                lvexplorerMain.Columns("PageNo").Visible = False
                lvexplorerMain.Columns("Owner").Visible = False
                lvexplorerMain.Columns("VersionNotes").Visible = False
                lvexplorerMain.Columns("Urights").Visible = False
                ' Hides any column by position from index 31 on, beyond the 31 listed by name. For
                ' example, a view with 34 columns also hides indices 31, 32 and 33.
                If lvexplorerMain.Columns.Count > 31 Then
                    For i As Integer = 31 To lvexplorerMain.Columns.Count - 1
                        lvexplorerMain.Columns(i).Visible = False
                    Next
                End If
                ' Squeeze shrinks images that are larger than the cell and leaves smaller ones at
                ' their own size. NullText " " keeps empty cells blank instead of showing
                ' placeholder text.
                picphoto.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                picphoto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                picPrev.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                picPrev.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
                picNext.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
                picNext.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
                picNext.NullText = " "
                picPrev.NullText = " "
                picphoto.NullText = " "

                lvexplorerMain.Columns("SectionID").Visible = False
                ' Binding the picture editors makes the Thumbnail, Prev and Next cells render
                ' their values as images.
                lvexplorerMain.Columns("Thumbnail").ColumnEdit = Me.picphoto
                lvexplorerMain.Columns("Prev").ColumnEdit = Me.picPrev
                lvexplorerMain.Columns("Next").ColumnEdit = Me.picNext
                lvexplorerMain.OptionsView.AllowHotTrackFields = False
                lvexplorerMain.Columns("Thumbnail").Visible = True
                ' The order of these moves matters. Prev goes below the photo first, then PageNo
                ' to the right of Prev, then Next to the right of PageNo, giving the row Prev |
                ' PageNo | Next. Each move anchors on an item that was already placed.
                fieldprev.Move(fieldPhoto, DevExpress.XtraLayout.Utils.InsertType.Bottom)
                fieldpageno.Move(fieldprev, DevExpress.XtraLayout.Utils.InsertType.Right)
                fieldNext.Move(fieldpageno, DevExpress.XtraLayout.Utils.InsertType.Right)
                lvexplorerMain.CardCaptionFormat = "{2}"
                lvexplorerMain.Columns("SectionID").Visible = False

                ' The navigation, thumbnail, name and size columns are excluded from focus,
                ' filtering and sorting. Clicking a card part therefore does not start editing,
                ' and these columns cannot reorder or filter the cards.
                lvexplorerMain.Columns("Next").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("Next").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("Next").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

                lvexplorerMain.Columns("Prev").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("Prev").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("Prev").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

                lvexplorerMain.Columns("PageNo").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("PageNo").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("PageNo").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

                lvexplorerMain.Columns("Name").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

                lvexplorerMain.Columns("Thumbnail").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("Thumbnail").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("Thumbnail").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

                lvexplorerMain.Columns("Name").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("Name").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("Name").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

                lvexplorerMain.Columns("Display Size").OptionsColumn.AllowFocus = False
                lvexplorerMain.Columns("Display Size").OptionsFilter.AllowFilter = False
                lvexplorerMain.Columns("Display Size").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            End If
            ' Scroll bars appear only when the cards do not fit in the view.
            lvexplorerMain.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
            lvexplorerMain.EndUpdate()
            updating = False
            ' Forces a repaint so the new card size shows at once.
            lvexplorerMain.Invalidate()
            DefaultCursorSB()
        Catch ex As Exception
            ' Closes the update only if BeginUpdate was reached, then restores the cursor before
            ' logging the error.
            If updating Then lvexplorerMain.EndUpdate()
            DefaultCursorSB()
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every trackbar change. It acts only when the grid's main view is a LayoutView and
    ''' the new value differs from trackvalue, so a repeated value causes no database work. The
    ''' value is saved as an upsert keyed by folder, user and property TH0000: a scalar result of −1
    ''' is taken to mean no row exists and triggers an insert; any other result triggers an update.
    ''' A node tagged "DV" uses a NULL folder id, and any other node uses the file name of its Path.
    ''' </summary>
    Private Sub RepositoryItemZoomTrackBar1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepositoryItemZoomTrackBar1.EditValueChanged
        Try
            Dim ftrack1 As DevExpress.XtraEditors.ZoomTrackBarControl
            Dim value As String
            Dim ftrack As DevExpress.XtraEditors.ZoomTrackBarControl
            fNode = trvExplorer.FocusedNode
            ' Doubling single quotes lets the user id sit inside an SQL string literal. fName is
            ' escaped the same way below.
            Dim userId As String = Replace(strUserId, "'", "''")
            ' When the selected tab hosts a "tcchild" control, the grid is looked up on tcChild's
            ' selected page instead of the main tab.
            If tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") = False Then
                If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    ftrack = CType(sender, DevExpress.XtraEditors.ZoomTrackBarControl)
                    If trackvalue <> ftrack.EditValue Then
                        ' trackvalue is updated before saving, so the setlayoutview_Columns call
                        ' below already sees the new size.
                        trackvalue = ftrack.EditValue
                        ' An Integer copy is concatenated into the SQL, so the stored orderid is a
                        ' whole number.
                        Dim trackvalue1 As Integer = trackvalue
                        ' On the main tab, nodes under a root tagged "WF" resize their cards but
                        ' store no setting. The child-tab branch below has no such check.
                        If fNode.RootNode.Tag <> "WF" Then
                            If fNode.Tag = "DV" Then
                                ' The NULL-folder row acts as a per-user setting that is not tied
                                ' to any folder.
                                value = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid is null and USERID='" + userId + "' and propertyid='TH0000'", False)
                                If value = -1 Then
                                    objDB.cmdExecuteNonQuery("insert into foldersetting values(null,'TH0000'," & trackvalue1 & ",'" & userId & "')", Nothing, Nothing, Nothing, Nothing)
                                Else
                                    objDB.cmdExecuteNonQuery("update foldersetting set orderid=" & trackvalue1 & "where folderid is null and USERID='" & userId & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                                End If
                            Else
                                Dim fName As String
                                ' Only the last segment of the node's path is used as the folder
                                ' id. Folders with the same name under different parents therefore
                                ' share one stored value.
                                fName = Replace(System.IO.Path.GetFileName(fNode("Path")), "'", "''")
                                value = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid='" & fName & "'and USERID='" & userId & "' and propertyid='TH0000'", False)
                                If value = -1 Then
                                    objDB.cmdExecuteNonQuery("insert into foldersetting values('" & fName & "','TH0000'," & trackvalue1 & ",'" & userId & "')", Nothing, Nothing, Nothing, Nothing)
                                Else
                                    objDB.cmdExecuteNonQuery("update foldersetting set orderid=" & trackvalue1 & "where folderid='" & fName & "'and USERID='" & userId & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                                End If
                            End If
                        End If
                        ' Passes 1 so that only sizes are rebuilt. The grid is taken as the first
                        ' control of the tab page, by index and not by name, so it must be at
                        ' position 0.
                        setlayoutview_Columns(DirectCast(tcmain.SelectedTabPage.Controls(0), DevExpress.XtraGrid.GridControl).MainView, 1)
                    End If
                End If
            Else
                ' The child-tab branch repeats the same save-then-resize steps against tcChild's
                ' selected page.
                If TypeOf CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    ftrack1 = CType(sender, DevExpress.XtraEditors.ZoomTrackBarControl)
                    If trackvalue <> ftrack1.EditValue Then
                        trackvalue = ftrack1.EditValue
                        Dim trackvalue1 As Integer = trackvalue
                        If fNode.Tag = "DV" Then
                            value = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid is null and USERID='" + userId + "' and propertyid='TH0000'", False)
                            If value = -1 Then
                                objDB.cmdExecuteNonQuery("insert into foldersetting values(null,'TH0000'," & trackvalue1 & ",'" & userId & "')", Nothing, Nothing, Nothing, Nothing)
                            Else
                                objDB.cmdExecuteNonQuery("update foldersetting set orderid= " & trackvalue1 & " where folderid is null and USERID='" & userId & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                            End If
                        Else
                            Dim fName As String
                            fName = Replace(System.IO.Path.GetFileName(fNode("Path")), "'", "''")
                            value = objDB.cmdExecuteScalar("select orderid from foldersetting where folderid='" & fName & "'and USERID='" & userId & "' and propertyid='TH0000'", False)
                            If value = -1 Then
                                objDB.cmdExecuteNonQuery("insert into foldersetting values('" & fName & "','TH0000'," & trackvalue1 & ",'" & userId & "')", Nothing, Nothing, Nothing, Nothing)
                            Else
                                fName = Replace(System.IO.Path.GetFileName(fNode("Path")), "'", "''")
                                objDB.cmdExecuteNonQuery("update foldersetting set orderid= " & trackvalue1 & " where folderid='" & fName & "'and USERID='" & userId & "' and propertyid='TH0000'", Nothing, Nothing, Nothing, Nothing)
                            End If
                        End If
                        ' Resizes the child tab's grid, which must also be the first control on
                        ' its page.
                        setlayoutview_Columns(DirectCast(tcChild.SelectedTabPage.Controls(0), DevExpress.XtraGrid.GridControl).MainView, 1)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to carousel mode only when the grid on the active tab (or child tab) uses a
    ''' LayoutView. Any other view type is left unchanged.
    ''' </summary>
    Private Sub tbtncarouselmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbtncarouselmode.ItemClick
        Try
            If tcmain.SelectedTabPage.Controls.ContainsKey("tcchild") = False Then
                If TypeOf CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    DirectCast(CType(tcmain.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.Carousel
                End If
            Else
                If TypeOf CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView Is DevExpress.XtraGrid.Views.Layout.LayoutView Then
                    DirectCast(CType(tcChild.SelectedTabPage.Controls("gdExplorer"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Layout.LayoutView).OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.Carousel
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
