' Part of the add-files-and-folders form: it drives the thumbnail viewer's toolbar buttons for
' zoom, rotation, paging and mouse-wheel behaviour, and draws a page counter on each displayed
' page. It also handles the trvAdd tree. Keys, mouse clicks and the rename popup switch the Name
' column between read-only and editable. Removing an entry deletes the focused path and every row
' beneath it from the "source" table of dsTree, and keeps intFileCount, intFolderCount and
' arrFileFolder in step. When the tree becomes empty, the viewer image is released through
' ReleaseGDPImage. Handlers send exceptions to WriteLog and show them in a message box only when
' show_error is True.
Namespace ZenvaVan
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm
#Region " Windows Form Designer generated code "

#End Region

#Region "GLOBAL VARIABLES"

#End Region

#Region "VIEWER HELPERS"
    ''' <summary>
    ''' Picks the zoom from page size: a page smaller than 300 in both height and width is shown at
    ''' actual size, so 200x250 stays at 1:1, while 200x400 is fitted to the viewer.
    ''' </summary>
    Sub ViwerMode()
        Try
            ' And is not short-circuiting, so both page dimensions are read before the test is
            ' decided.
            If gdThumpnailViewer.PageHeight < 300 And gdThumpnailViewer.PageWidth < 300 Then
                gdThumpnailViewer.ZoomMode = GdPicture.ViewerZoomMode.ViewerZoomModeActualSize
            Else
                gdThumpnailViewer.ZoomMode = GdPicture.ViewerZoomMode.ViewerZoomModeFitBoth
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Sub ReleaseGDPImage()
        Try

            ' m_main_Img being 0 means no image is held, so a second call does nothing.
            If m_main_Img <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(m_main_Img)
                gdThumpnailViewer.CloseDocument()
                gdThumpnailViewer.Clear()
                ' Resetting the handle to 0 stops a later call from releasing the same image
                ' twice.
                m_main_Img = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
#End Region

#Region "VIEWER ZoomMode"
    ''' <summary>
    ''' Rotate270 turns the page a quarter turn left and Rotate90 turns it a quarter turn right;
    ''' both act on the displayed page.
    ''' </summary>
    Private Sub bbiRotateLeft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRotateLeft.ItemClick
        gdThumpnailViewer.Rotate(System.Drawing.RotateFlipType.Rotate270FlipNone)
    End Sub

    Private Sub bbiRotateRight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRotateRight.ItemClick
        gdThumpnailViewer.Rotate(System.Drawing.RotateFlipType.Rotate90FlipNone)
    End Sub

    Private Sub bbiZoonIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiZoonIn.ItemClick
        gdThumpnailViewer.ZoomIN()
    End Sub

    Private Sub bbiZoomOut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiZoomOut.ItemClick
        gdThumpnailViewer.ZoomOUT()
    End Sub

    Private Sub bbiAutoZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAutoZoom.ItemClick
        gdThumpnailViewer.MouseMode = GdPicture.ViewerMouseMode.ViewerMouseModeSelectZoom
    End Sub

    Private Sub bbiFitToScreen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiFitToScreen.ItemClick
        gdThumpnailViewer.ZoomMode = GdPicture.ViewerZoomMode.ViewerZoomModeFitBoth
    End Sub

    Private Sub bbiPan_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPan.ItemClick
        gdThumpnailViewer.MouseMode = GdPicture.ViewerMouseMode.ViewerMouseModePan
    End Sub
#End Region

#Region "VIEWER PAGECHANGE"
    Private Sub bbiFirstPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiFirstPage.ItemClick
        gdThumpnailViewer.DisplayFirstPage()
    End Sub

    Private Sub bbiNextPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNextPage.ItemClick
        gdThumpnailViewer.DisplayNextPage()
    End Sub

    Private Sub bbiPreviousPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPreviousPage.ItemClick
        gdThumpnailViewer.DisplayPreviousPage()
    End Sub

    Private Sub bbiLastPage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiLastPage.ItemClick
        gdThumpnailViewer.DisplayLastPage()
    End Sub

    Private Sub bbiPageChanging_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPageChanging.ItemClick
        ' These three handlers each overwrite MouseWheelMode, so the last button clicked decides
        ' whether the wheel changes pages, scrolls or zooms.
        gdThumpnailViewer.MouseWheelMode = GdPicture.ViewerMouseWheelMode.ViewerMouseWheelModeChangePage
    End Sub

    Private Sub bbiPageScrolling_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPageScrolling.ItemClick
        gdThumpnailViewer.MouseWheelMode = GdPicture.ViewerMouseWheelMode.ViewerMouseWheelModeScrollDocument
    End Sub

    Private Sub bbiZoomChanging_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiZoomChanging.ItemClick
        gdThumpnailViewer.MouseWheelMode = GdPicture.ViewerMouseWheelMode.ViewerMouseWheelModeZoomInZoomOut
    End Sub

    ''' <summary>
    ''' Runs on PageDisplayed and paints the counter, for example "3 / 10", onto the viewer's
    ''' graphics. The x position is 80% of the viewer width, so a 500-pixel viewer draws it at x =
    ''' 400.
    ''' </summary>
    Private Sub gdThumpnailViewer_PageChanged() Handles gdThumpnailViewer.PageDisplayed
        Using fntPage As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
            ' Str puts a leading space before positive numbers, and Trim removes it so the text
            ' reads "3 / 10".
            gdThumpnailViewer.Graphics.DrawString(Trim(Str(gdThumpnailViewer.CurrentPage)) & " / " & Trim(Str(gdThumpnailViewer.PageCount)), fntPage, Brushes.Red, gdThumpnailViewer.Width - gdThumpnailViewer.Width * 0.2, 10)
        End Using
    End Sub
#End Region


#Region "KEYS FOR TO RENAME / DELETE"
    Private Sub trvAdd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvAdd.KeyUp
        Try
            ' Moving between rows, cancelling or confirming locks the Name column again, so an
            ' edit opened with F2 ends with the next navigation key.
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
                trvAdd.Columns.Item("Name").OptionsColumn.AllowEdit = False
                trvAdd.OptionsBehavior.Editable = False
            Else
                If e.KeyCode = Keys.F2 Then
                    trvAdd.OptionsBehavior.Editable = True
                    trvAdd.Columns.Item("Name").OptionsColumn.AllowEdit = True
                    ' Enter is queued only after editing has been enabled, so it reaches the tree
                    ' while the Name cell accepts edits.
                    System.Windows.Forms.SendKeys.Send("{ENTER}")
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click, popRemove.ItemClick
        Try


            Dim drs() As DataRow
            Dim dr As DataRow
            ' The LIKE pattern ends in % so the focused path and every row whose path starts with
            ' it are picked; the loop keeps only the path itself and rows beneath it, which takes
            ' the node's children with it. Quotes are doubled and [ ] * % in the path are
            ' bracketed so a path holding them cannot break the filter string.
            drs = Me.dsTree.Tables("source").Select("Path like '" & Replace(System.Text.RegularExpressions.Regex.Replace(trvAdd.FocusedNode.Item("Path").ToString(), "[\[\]*%]", "[$0]") & "%", "'", "''") & "'")
            ' If no row matches the filter, the counters and arrFileFolder are left as they are.
            If drs.Count > 0 Then

                For Each dr In drs
                    ' The LIKE match also picks sibling paths that merely share the prefix; this
                    ' check drops them.
                    If Not IsSameOrUnderPath(dr("Path").ToString(), trvAdd.FocusedNode.Item("Path").ToString()) Then Continue For
                    ' Rows marked "DF" or "FF" count against the file total, and any other value
                    ' counts against the folder total.
                    If dr("FileFolder") = "DF" OrElse dr("FileFolder") = "FF" Then
                        intFileCount = intFileCount - 1
                    Else
                        intFolderCount = intFolderCount - 1
                    End If
                    If arrFileFolder.Contains(dr("Path")) Then
                        arrFileFolder.Remove(dr("Path"))
                    End If
                    dr.Delete()
                Next
            End If

            ' An emptied table forces both counters back to zero, whatever the decrements above
            ' left.
            If Me.dsTree.Tables("source").Rows.Count = 0 Then
                intFileCount = 0
                intFolderCount = 0
            End If

            ' The doubled ampersand shows as a single & in controls that treat & as a mnemonic
            ' prefix.
            lblCount.Text = intFileCount & " Files && " & intFolderCount & " Folders"
            ' The profile data is removed while FocusedNode still points at the node being
            ' removed, because DeleteNode on the next line changes the focus.
            PropProf.RemoveFileDetailsProfileData(trvAdd.FocusedNode.Item("Path"))
            trvAdd.DeleteNode(trvAdd.FocusedNode)
            SetButtons(True)
            ' Once the last node is gone, the preview is cleared and import is disabled until
            ' something is added again.
            If trvAdd.Nodes.Count = 0 Then
                ReleaseGDPImage()
                cmdImport.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Returns True when strPath equals strRoot or continues it with a separator. With the root
    ''' C:\a, C:\a\x gives True because the character at index 4 is \, and C:\ab gives False because
    ''' it is b. A root ending in \ or / returns True at once, because the prefix already ends at a
    ''' separator. A path no longer than the root also returns True.
    ''' </summary>
    Private Function IsSameOrUnderPath(ByVal strPath As String, ByVal strRoot As String) As Boolean
        If strPath.Length <= strRoot.Length OrElse strRoot.EndsWith("\") OrElse strRoot.EndsWith("/") Then Return True
        Dim chNext As Char = strPath(strRoot.Length)
        Return chNext = "\"c OrElse chNext = "/"c
    End Function

#Region "TREE VIEW MOUSE EVENTS"
    Private Sub trvAdd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvAdd.MouseUp
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        Try
            ' Giving the tree focus first lets F2 and the Enter sent by rename reach it.
            trvAdd.Select()
            hitInfo = trvAdd.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = MouseButtons.Left Then
                trvAdd.SetFocusedNode(hitInfo.Node)
            Else
                If e.Button = MouseButtons.Right Then
                    ' Only a right click on a cell or a state image focuses that node and opens
                    ' the rename popup; a right click anywhere else leaves the focus unchanged.
                    If (hitInfo.HitInfoType.ToString() = "Cell" Or hitInfo.HitInfoType.ToString() = "StateImage") Then
                        trvAdd.SetFocusedNode(hitInfo.Node)
                        Me.PopupRename.ShowPopup(trvAdd.PointToScreen(New Point(e.X, e.Y)))
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "TEXT RENAME (PopupRename MENU)"
    Private Sub popRename_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRename.ItemClick
        Try
            ' The first column is focused so that the queued Enter opens the editor on that
            ' column.
            trvAdd.FocusedColumn = trvAdd.Columns(0)
            Me.trvAdd.OptionsBehavior.Editable = True
            Me.trvAdd.Columns(0).OptionsColumn.AllowEdit = True
            Me.trvAdd.OptionsSelection.InvertSelection = True
            System.Windows.Forms.SendKeys.Send("{ENTER}")

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


#End Region

#Region "ADD FILES AND FOLDERS"

    Private Sub openDLGSMB_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles openDLGSMB.NewCabinetFolder
        Try
            ' Forwards the dialog's event with True as the third argument, and catches any
            ' exception here so it does not escape into the dialog.
            NewCabinetFolder(blnIsFolder, strpath, True)

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The members take the values 0 to 3 in declared order, with General = 0 and Outlook = 3, so
    ''' reordering them changes any numeric value that is stored or compared.
    ''' </summary>
    Public Enum ImportFrom
        General
        Addins
        WatchFolder
        Outlook
    End Enum


End Class
End Namespace
