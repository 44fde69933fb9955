' Handlers on the scanner form for viewing a scanned page and adjusting it, with the page held as
' a GdPicture image handle in Main_image_id. A page is opened either from a double-clicked dvScan
' row or from the page focused after a navigation move. The previous handle is released first,
' GdViewer1 then displays the new one, and strCurrentfilename and iCurrtentPageID record which
' page it is. The contrast, brightness, gamma and RGB trackbars each preview their effect on a
' fresh clone kept in tmp_main_image_id. The contrast, brightness and gamma Validating handlers
' then promote that clone into Main_image_id and append an undo row to dtChanges. Zoom buttons and
' trackbars set GdViewer1's zoom or mouse mode, and AfterZoomChange keeps the page zoom trackbar
' and its caption in step with the viewer.
Imports System.Math
Imports GdPicture
Imports System.ComponentModel
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports ProDataAccess
Imports System.Xml
Imports GalbeRio
Imports CustomLayoutControl

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Contrast , brightness &  gamma functionality"

    Private Sub RepositoryItemZoomTrackBar5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemZoomTrackBar5.EditValueChanged
        Try
            Dim ztb1 As ZoomTrackBarControl
            ztb1 = CType(sender, ZoomTrackBarControl)
            ' The trackbar value is a percentage, and scaling it by 0.01 gives the viewer's zoom
            ' factor: 150 becomes 1.5. The mode is set to ZoomModeCustom afterwards so the viewer
            ' keeps this explicit factor instead of a fit mode.
            GdViewer1.Zoom = ztb1.EditValue * 0.01
            GdViewer1.ZoomMode = ViewerZoomMode.ZoomModeCustom
        Catch ex As Exception
            ' Every handler in this region uses this pattern. It logs the full exception text and
            ' shows it in a message box only when show_error is True, so no exception leaves the
            ' event handler.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dvScan_PerformDoubleClick(ByVal e As System.Data.DataRow) Handles dvScan.PerformDoubleClick
        Try

            ' A Nothing row means no row was hit, so nothing is loaded and the toolbar state is
            ' left as it was.
            If e Is Nothing Then
                Exit Sub
            End If
            tbtnPageView.Checked = True
            tbtnThumbnail.Checked = False
            ' A handle of 0 means no image is loaded. Any existing handle is released before it is
            ' overwritten so the old page image is not left allocated.
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            ' CreateGdPictureImageFromFile returns 0 when loading fails, so the page is displayed
            ' only for a non-zero handle. On failure the viewer keeps showing whatever it showed
            ' before, while Main_image_id is now 0, which blocks the adjustment handlers.
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(CType(e("FileName"), String))
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' The row's PageId and FileName are kept so later change rows in dtChanges can name
            ' the page they belong to.
            iCurrtentPageID = CType(e("PageId"), Integer)
            strCurrentfilename = CType(e("FileName"), String)
            ' This runs only while DockPanel1 is hidden. Passing 1 takes the disabling branch of
            ' Enable_Disable_Menus_Pageview, while the thumbnail and page view toggles are enabled
            ' so the user can switch views.
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                Enable_Disable_Menus_Pageview(1)
                tbtnThumbnail.Enabled = True
                tbtnPageView.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' i = 0 enables every page editing tool plus the contrast, brightness and gamma trackbars, and
    ''' any other value disables exactly the same set. When adding a tool, add it to both branches
    ''' so it switches on and off with the rest.
    ''' </summary>
    Private Sub Enable_Disable_Menus_Pageview(ByVal i As Integer)
        If i = 0 Then
            tbtnRotateleft.Enabled = True
            tbtnRotateright.Enabled = True
            tbtnDeskew.Enabled = True
            tbtnDespek.Enabled = True
            tbtnDilate.Enabled = True
            tbtnErode.Enabled = True
            tbtnCrop.Enabled = True
            tbtnErase.Enabled = True
            tbtnBorderRemoval.Enabled = True
            tbtnNegate.Enabled = True
            tbtnRGB.Enabled = True
            tbtnBnW.Enabled = True
            tbtnGrayS.Enabled = True
            tbtnHighlight.Enabled = True
            tbtnPgViewDelPg.Enabled = True
            ttBarContrast.Enabled = True
            ttbarbrightness.Enabled = True
            ttbarGamma.Enabled = True

        Else
            tbtnRotateleft.Enabled = False
            tbtnRotateright.Enabled = False
            tbtnDeskew.Enabled = False
            tbtnDespek.Enabled = False
            tbtnDilate.Enabled = False
            tbtnErode.Enabled = False
            tbtnCrop.Enabled = False
            tbtnErase.Enabled = False
            tbtnBorderRemoval.Enabled = False
            tbtnNegate.Enabled = False
            tbtnRGB.Enabled = False
            tbtnBnW.Enabled = False
            tbtnGrayS.Enabled = False
            tbtnHighlight.Enabled = False
            tbtnPgViewDelPg.Enabled = False
            ttBarContrast.Enabled = False
            ttbarbrightness.Enabled = False
            ttbarGamma.Enabled = False
        End If
    End Sub
    Private Sub tbtnpan_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnpan.ItemClick
        Try
            ' SetBlns is called before the mouse mode changes, as in the selection and navigation
            ' handlers.
            SetBlns()
            GdViewer1.MouseMode = ViewerMouseMode.MouseModePan
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnFirstPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFirstPg.ItemClick
        Try
            ' The four navigation handlers share one order of steps. Move dvScan's focus, release
            ' the current handle, read FileName and PageId from the newly focused page, load and
            ' display it, update the page counter and caption, then call enable_Disable_prevNext.
            ' GetFocusedPageInfo must come after MovePosition, or the page that was already shown
            ' would be reloaded.
            SetBlns()
            dvScan.MovePosition(DVViewer.MoveTo.MoveToFirst)
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
            iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' The first page is always position 1, so with iDocPageCount 5 the caption reads
            ' "Page: 1/5".
            iDoc_CrntPg = 1
            tbstPageno.Caption = "Page: 1/" + CStr(iDocPageCount)
            enable_Disable_prevNext()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnPrevPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPg.ItemClick
        Try
            SetBlns()
            dvScan.MovePosition(DVViewer.MoveTo.MoveToPrevious)
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
            iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' iDoc_CrntPg is stepped down by one, but the caption uses dvScan.CurrentPagePosition,
            ' so the two counters are kept separately. Moving back from position 3 of 5 shows
            ' "Page: 2/5".
            iDoc_CrntPg = iDoc_CrntPg - 1
            tbstPageno.Caption = "Page: " + CStr(dvScan.CurrentPagePosition) + "/" + CStr(iDocPageCount)
            enable_Disable_prevNext()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnNextPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPg.ItemClick
        Try
            SetBlns()
            dvScan.MovePosition(DVViewer.MoveTo.MoveToNext)
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
            iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' The counter steps up by one and the caption again comes from dvScan's own position.
            ' Moving on from position 2 of 5 shows "Page: 3/5".
            iDoc_CrntPg = iDoc_CrntPg + 1
            tbstPageno.Caption = "Page: " + CStr(dvScan.CurrentPagePosition) + "/" + CStr(iDocPageCount)
            enable_Disable_prevNext()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnLastPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnLastPg.ItemClick
        Try
            SetBlns()
            dvScan.MovePosition(DVViewer.MoveTo.MoveToLast)
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
            iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Main_image_id <> 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' The last page sets the counter straight to iDocPageCount, so with 5 pages both the
            ' counter and the caption show 5, as in "Page: 5/5".
            iDoc_CrntPg = iDocPageCount
            tbstPageno.Caption = "Page: " + CStr(iDocPageCount) + "/" + CStr(iDocPageCount)
            enable_Disable_prevNext()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles test.Click
        Try
            ' Opens XtraForm3 modally. The dialog result is not read, and nothing on this form
            ' changes afterwards.
            Dim myform2 As New XtraForm3
            myform2.ShowDialog()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    'To Set Zoom of Listview
    Private Sub RepositoryItemZoomTrackBar7_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemZoomTrackBar7.EditValueChanged
        Try
            Dim ztb1 As ZoomTrackBarControl
            ztb1 = CType(sender, ZoomTrackBarControl)
            ' CShort rounds the trackbar value to a Short before it becomes dvScan's list zoom
            ' level. A value that cannot convert throws, and the handler below catches it.
            dvScan.ZoomLevel = CShort(ztb1.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnActualSize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnActualSize.ItemClick
        Try
            ' The fixed zoom handlers change only ZoomMode, not the mouse mode, so they skip
            ' SetBlns. The viewer's AfterZoomChange then refreshes the zoom trackbar.
            GdViewer1.ZoomMode = ViewerZoomMode.ZoomMode100
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnFitHeight_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFitHeight.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.ZoomModeHeightViewer
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnfitpage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnfitpage.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub tbtnFitWidth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFitWidth.ItemClick
        Try
            GdViewer1.ZoomMode = ViewerZoomMode.ZoomModeWidthViewer
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    'To set the Zoom property of viewer
    Private Sub tbtnZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoom.ItemClick
        Try
            ' Switches dragging to area zooming. Unlike the pan and selection handlers, this one
            ' does not call SetBlns first.
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaZooming
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    'To set the area selection mouse mode of viewer 
    Private Sub tbtnAreaSelection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnAreaSelection.ItemClick
        Try
            SetBlns()
            ' Area selection follows SetBlns so the flags are reset before the new mouse mode
            ' takes effect.
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub CreateGdViewerCursor()
        Try
            ' Builds a round cursor that matches the eraser's size on screen, which is eraserSize
            ' scaled by the current zoom. With eraserSize 20 at zoom 1.5 this gives a 30-pixel
            ' circle on a 32x32 bitmap. The two extra pixels leave room for the outline's right
            ' and bottom edges.
            Dim size As Single = eraserSize * GdViewer1.Zoom
            Dim bm As New Bitmap(CType(size, Integer) + 2, CType(size, Integer) + 2)
            Dim g As Graphics = Graphics.FromImage(bm)
            g.DrawEllipse(Pens.Black, 0, 0, size, size)
            ' The white fill sits 1 pixel inside the black outline. It is skipped below 2 pixels
            ' because size - 2 would be negative.
            If size >= 2 Then
                g.FillEllipse(Brushes.White, 1, 1, size - 2, size - 2)
            End If
            ' CreateCursor is called while the bitmap is still alive, and the bitmap and Graphics
            ' are disposed only after the cursor has been assigned.
            GdViewer1.Cursor = CreateCursor(bm, False)
            g.Dispose()
            bm.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub GdViewer1_AfterZoomChange() Handles GdViewer1.AfterZoomChange
        Try
            ' Turns the zoom factor back into a percentage for the trackbar, so 1.5 becomes 150.
            ' The caption is rounded to two decimals, so a zoom of 0.12345 shows "12.35%".
            ttbarzoompg.EditValue = GdViewer1.Zoom * 100
            ttbarzoompg.Caption = Math.Round(GdViewer1.Zoom * 100, 2) & "%"
            ' While erase mode is on, the eraser cursor is rebuilt so its circle follows the new
            ' zoom.
            If blnerase Then
                CreateGdViewerCursor()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rptbContrast_EditValueChanged(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles rptbContrast.EditValueChanged
        Try
            ' The preview runs only when a page is loaded. The previous preview clone is released,
            ' and a new clone is taken from Main_image_id on every change. Each value is therefore
            ' applied to the committed image and does not pile up: moving the slider from 10 to 20
            ' gives the original plus 20, not plus 30. Main_image_id itself is not touched until
            ' Validating.
            If Main_image_id <> 0 Then
                SetBlns()
                OptimizeMemory()
                If tmp_main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                End If
                tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                ' The sender is cast to a TrackBarControl, and its EditValue is passed as the
                ' contrast amount. The clone is displayed only if SetContrast reports OK.
                Dim oTrackBar As DevExpress.XtraEditors.TrackBarControl = CType(sender, DevExpress.XtraEditors.TrackBarControl)
                ' Set the Contrast to the cloned image 
                If oGdPictureImaging.SetContrast(tmp_main_image_id, oTrackBar.EditValue) = GdPictureStatus.OK Then
                    ' Display the cloned image 
                    GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    'SD-2776 
    Private Sub rptbBrightness_EditValueChanged(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles rptbBrightness.EditValueChanged
        Try
            ' This is the same clone-and-preview sequence as contrast, applying SetBrightness to a
            ' fresh clone of the committed image.
            If Main_image_id <> 0 Then
                SetBlns()
                OptimizeMemory()
                If tmp_main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                End If
                tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                Dim oTrackBar As DevExpress.XtraEditors.TrackBarControl = CType(sender, DevExpress.XtraEditors.TrackBarControl)
                ' Set the Brightness to the cloned image 
                If oGdPictureImaging.SetBrightness(tmp_main_image_id, oTrackBar.EditValue) = GdPictureStatus.OK Then
                    ' Display the cloned image 
                    GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub rptbGamma_EditValueChanged(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles rptbGamma.EditValueChanged
        Try
            ' This is the same clone-and-preview sequence, applying SetGammaCorrection to a fresh
            ' clone of the committed image. The displayed image is the clone, while Main_image_id
            ' still holds the page as last committed.
            If Main_image_id <> 0 Then
                SetBlns()
                OptimizeMemory()
                If tmp_main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                End If
                tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                Dim oTrackBar As DevExpress.XtraEditors.TrackBarControl = CType(sender, DevExpress.XtraEditors.TrackBarControl)
                ' Set the Gamma to the cloned image 
                If oGdPictureImaging.SetGammaCorrection(tmp_main_image_id, oTrackBar.EditValue) = GdPictureStatus.OK Then
                    ' Display the cloned image 
                    GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub rptbGamma_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbGamma.Validating
        Try
            ' Commits the previewed gamma once the trackbar validates, and is skipped when no page
            ' is loaded. Undo is enabled whenever a page is loaded, even if no preview was made.
            If Main_image_id <> 0 Then
                tbtnUndo.Enabled = True
                ' If a preview exists, Main_image_id is replaced by a clone of it. The temporary
                ' handle is then released and reset to 0, so the next slider change starts from
                ' the committed result. Without a preview the unchanged page is redisplayed, but a
                ' change row is still added.
                If tmp_main_image_id <> 0 Then
                    If Main_image_id <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    End If
                    Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = 0
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                ' The change row's PKID is pkChangeid + 1, and the counter then advances, so the
                ' ids run 1, 2, 3 and so on. DSname is built from dscounter, so a dscounter of 3
                ' gives "Scannerxml_3.xml". The row records UndoFlag 0, ViewMode 1 and the current
                ' page's name and id, and ShowPageAfterChanges runs after the row is added.
                Dim dr As DataRow = dtChanges.NewRow
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ActionId") = ActionId.Gamma
                dr("ViewMode") = 1
                dr("DSname") = "Scannerxml_" & dscounter & ".xml"
                dr("UndoFlag") = 0
                dr("Current_Pagename") = strCurrentfilename
                dr("Pageid") = iCurrtentPageID
                dr("Action Name") = "Change Gamma"
                dtChanges.Rows.Add(dr)
                ShowPageAfterChanges()


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    'SD-2776 
    Private Sub rptbBrightness_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbBrightness.Validating
        Try
            ' Brightness commit follows the same steps as gamma: it promotes the preview clone,
            ' releases and zeroes the temporary handle, and appends a row with
            ' ActionId.Brightness.
            If Main_image_id <> 0 Then
                tbtnUndo.Enabled = True
                If tmp_main_image_id <> 0 Then
                    If Main_image_id <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    End If
                    Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = 0
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim dr As DataRow = dtChanges.NewRow
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ActionId") = ActionId.Brightness
                dr("ViewMode") = 1
                dr("DSname") = "Scannerxml_" & dscounter & ".xml"
                dr("UndoFlag") = 0
                dr("Current_Pagename") = strCurrentfilename
                dr("Pageid") = iCurrtentPageID
                dr("Action Name") = "Change Brightness"
                dtChanges.Rows.Add(dr)
                ShowPageAfterChanges()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub rptbContrast_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles rptbContrast.Validating
        Try
            ' Contrast commit follows the same steps as gamma: it promotes the preview clone,
            ' releases and zeroes the temporary handle, and appends a row with ActionId.Contrast.
            If Main_image_id <> 0 Then
                tbtnUndo.Enabled = True
                If tmp_main_image_id <> 0 Then
                    If Main_image_id <> 0 Then
                        oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    End If
                    Main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(tmp_main_image_id)
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                    tmp_main_image_id = 0
                End If
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim dr As DataRow = dtChanges.NewRow
                dr("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                dr("ActionId") = ActionId.Contrast
                dr("ViewMode") = 1
                dr("DSname") = "Scannerxml_" & dscounter & ".xml"
                dr("UndoFlag") = 0
                dr("Current_Pagename") = strCurrentfilename
                dr("Pageid") = iCurrtentPageID
                dr("Action Name") = "Change Contrast"
                dtChanges.Rows.Add(dr)
                ShowPageAfterChanges()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub rptbred_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rptbred.EditValueChanged, rptbgreen.EditValueChanged, rptbblue.EditValueChanged
        Try
            ' A single handler serves the red, green and blue trackbars. It reads all three values
            ' from ttbarRed, ttbargreen and ttbarblue rather than from the sender. A change on any
            ' one channel therefore reapplies all three to a fresh clone of Main_image_id, so
            ' earlier RGB previews do not stack.
            If Main_image_id <> 0 Then
                SetBlns()
                OptimizeMemory()
                If tmp_main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(tmp_main_image_id)
                End If
                tmp_main_image_id = oGdPictureImaging.CreateClonedGdPictureImage(Main_image_id)
                If oGdPictureImaging.AdjustRGB(tmp_main_image_id, ttbarRed.EditValue, ttbargreen.EditValue, ttbarblue.EditValue) = GdPictureStatus.OK Then
                    ' Display the cloned image 
                    GdViewer1.DisplayFromGdPictureImage(tmp_main_image_id)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
End Namespace
