' Switches the scanner form between a thumbnail view (dvScan) and a single-page view (GdViewer1)
' by showing or hiding ribbon groups and bar items, and keeps the GdPicture image handle
' Main_image_id in step with the view. The two view toggles act as a mutually exclusive pair,
' since each handler unchecks the other when both end up checked. Page view copies the focused
' page and document details from dvScan into shared fields (page id, file name, page position,
' page count, document index and count). enable_Disable_prevNext then reads those fields to set
' the navigation buttons. Whether DockPanel1 is hidden decides which enable routine runs and
' whether the page image is reloaded. Every method catches its own exceptions, writes them to
' WriteLog and shows them only when show_error is set.
Imports GdPicture.GdPictureImaging
Imports DVProcess.Basemodule
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.String
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing
Imports GdPicture
Imports DevExpress.XtraBars
Imports System.Drawing.Drawing2D

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Ribbon group that is shown in thumbnail view and hidden in page view.
    ''' </summary>
    Public WithEvents rpgEdit As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    ''' <summary>
    ''' Acts only when the thumbnail toggle becomes checked. Unchecking it does nothing here, so the
    ''' page view handler must put the form into its own state.
    ''' </summary>
    Private Sub tbtnThumbnail_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnThumbnail.CheckedChanged
        Try
            If tbtnThumbnail.Checked = True Then
                tbtnPageView.Visibility = BarItemVisibility.Always
                tbtnThumbnail.Visibility = BarItemVisibility.Always
                ' Keeps the two view toggles from both being checked. Clearing page view raises
                ' its CheckedChanged, but that handler does nothing while unchecked except the
                ' final focused-page check.
                If tbtnPageView.Checked = True AndAlso tbtnThumbnail.Checked = True Then
                    tbtnPageView.Checked = False
                End If
                RibbonPage1.Text = "Thumbnail View"
                rpgClarity.Visible = False
                rpgImageCorr.Visible = False
                rpgDelete.Visible = False
                rpgColor.Visible = False
                rpgReset.Visible = True
                rpgEdit.Visible = True
                rpgRescan.Visible = True
                rpgMerge.Visible = True
                ' Thumbnails and the page viewer swap visibility, so only one viewer is on screen
                ' at a time.
                dvScan.Visible = True
                GdViewer1.Visible = False
                rpgHighlight.Visible = False
                ' Zero means no image is loaded. The handle is released and reset here, so page
                ' view must create a new image from the file when it is shown again.
                If Main_image_id <> 0 Then
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Main_image_id = 0
                End If
                SetBlns()
                ' Only the thumbnail zoom bar stays visible. All page-level zoom, pan, selection
                ' and page/document navigation items are hidden because they act on GdViewer1.
                ttbarzoomth.Visibility = BarItemVisibility.Always
                ttbarzoompg.Visibility = BarItemVisibility.Never
                tbtnpan.Visibility = BarItemVisibility.Never
                tbtnZoom.Visibility = BarItemVisibility.Never
                tbtnAreaSelection.Visibility = BarItemVisibility.Never
                tbstPageno.Visibility = BarItemVisibility.Never
                tbtnFirstPg.Visibility = BarItemVisibility.Never
                tbtnPrevPg.Visibility = BarItemVisibility.Never
                tbtnNextPg.Visibility = BarItemVisibility.Never
                tbtnLastPg.Visibility = BarItemVisibility.Never
                tbtnPrevDoc.Visibility = BarItemVisibility.Never
                bstDoc.Visibility = BarItemVisibility.Never
                tbtnNextDoc.Visibility = BarItemVisibility.Never
                tbtnActualSize.Visibility = BarItemVisibility.Never
                tbtnFitHeight.Visibility = BarItemVisibility.Never
                tbtnFitWidth.Visibility = BarItemVisibility.Never
                tbtnfitpage.Visibility = BarItemVisibility.Never
                ' With the dock panel hidden, the ribbon is enabled with 1 and both view toggles
                ' are explicitly re-enabled. Otherwise it is set with 0 and any pending undo work
                ' is saved.
                If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                    enable_disable_Ribbon(1)
                    tbtnThumbnail.Enabled = True
                    tbtnPageView.Enabled = True
                Else
                    enable_disable_Ribbon(0)

                    ' A positive undo counter means changes are pending. They are serialised once
                    ' and the counter is cleared, so the next switch to thumbnails does not
                    ' serialise them again.
                    If iundocntr > 0 Then
                        SerialiseDataset()
                        iundocntr = 0
                    End If


                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Strips the listed built-in entries (ids 1 to 16 and 32 to 38) from GdViewer1's context menu.
    ''' All removals share one Try, so an exception on one id skips every id after it.
    ''' </summary>
    Private Sub remove_gdViewer_ContextMenus()
        Try
            GdViewer1.RemoveItemMenu(1) 'zoom in                'remove zoom in from context menu            
            GdViewer1.RemoveItemMenu(2) 'zoom out                'remove zoom out from context menu
            GdViewer1.RemoveItemMenu(3) 'zoom to selection        'remove zoom to selection from context menu        
            GdViewer1.RemoveItemMenu(4) 'zoom to sel. mode         'remove zoom to sel. mode from context menu
            GdViewer1.RemoveItemMenu(5) 'zoom to width             'remove zoom to width from context menu
            GdViewer1.RemoveItemMenu(6) 'zooms to height          'remove zooms to height from context menu
            GdViewer1.RemoveItemMenu(7) 'zoom to page             'remove zoom to page from context menu
            GdViewer1.RemoveItemMenu(8) 'zoom to actual          'remove zoom to actual size from context menu
            GdViewer1.RemoveItemMenu(9) 'next page                'remove next page from context menu
            GdViewer1.RemoveItemMenu(10) 'previous page             'remove prev page from context menu
            GdViewer1.RemoveItemMenu(11) 'first page                 'remove first page from context menu
            GdViewer1.RemoveItemMenu(12) 'last page                 'remove last page from context menu
            GdViewer1.RemoveItemMenu(13) 'single page mode          'remove single pagemode from context menu
            GdViewer1.RemoveItemMenu(14) 'continuous mode           'remove continuous mode from context menu
            GdViewer1.RemoveItemMenu(15) 'facing mode                'remove facing mode from context menu
            GdViewer1.RemoveItemMenu(16) 'continuous facing mode    'remove cont. facing mode from menu
            GdViewer1.RemoveItemMenu(32) 'display mode              'remove display mode from context menu
            GdViewer1.RemoveItemMenu(33) 'default mode             'remove default mode from context menu
            GdViewer1.RemoveItemMenu(34) 'annotate mode             'remove annotate mode from context menu
            GdViewer1.RemoveItemMenu(35) 'erase annotate mode     'remove erase annotate mode from context
            GdViewer1.RemoveItemMenu(36) 'select text mode         'remove select text mode from context 
            GdViewer1.RemoveItemMenu(37) 'zoom in mode             'remove zoom in mode from context menu
            GdViewer1.RemoveItemMenu(38) 'select area mode         'remove select area mode from context 
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Like the thumbnail handler, the main work runs only when the toggle becomes checked, and it
    ''' needs a focused page or document in dvScan.
    ''' </summary>
    Private Sub tbtnPageView_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPageView.CheckedChanged
        Try

            If tbtnPageView.Checked = True Then


                If dvScan.GetFocusedPageInfo IsNot Nothing OrElse dvScan.GetFocusedDocInfo IsNot Nothing Then
                    ' If a document is focused but no page is, the viewer moves to that document's
                    ' first page so page info is available below. If a page is focused without a
                    ' document, the handler leaves early.
                    If dvScan.GetFocusedPageInfo Is Nothing And dvScan.GetFocusedDocInfo IsNot Nothing Then
                        dvScan.MovePosition(CustomLayoutControl.DVViewer.MoveTo.FirstPage)
                    ElseIf dvScan.GetFocusedDocInfo Is Nothing Then
                        Exit Sub
                    End If


                    If tbtnPageView.Checked = True AndAlso tbtnThumbnail.Checked = True Then
                        tbtnThumbnail.Checked = False
                    End If
                    tbtnThumbnail.Visibility = BarItemVisibility.Always
                    RibbonPage1.Text = "Page View"
                    rpgClarity.Visible = True
                    rpgImageCorr.Visible = True
                    rpgDelete.Visible = True
                    rpgColor.Visible = True
                    rpgReset.Visible = True
                    rpgEdit.Visible = False
                    rpgRescan.Visible = False
                    rpgMerge.Visible = False
                    rpgHighlight.Visible = True

                    ' Clears the highlight, stamp and erase modes so that no editing mode carries
                    ' over into the newly shown page.
                    blnhighlight = False
                    blnstamp = False
                    blnerase = False
                    dvScan.Visible = False
                    GdViewer1.Visible = True
                    GdViewer1.BringToFront()
                    ttbarzoomth.Visibility = BarItemVisibility.Never
                    ttbarzoompg.Visibility = BarItemVisibility.Always
                    tbtnpan.Visibility = BarItemVisibility.Always
                    tbtnZoom.Visibility = BarItemVisibility.Always
                    tbtnAreaSelection.Visibility = BarItemVisibility.Always
                    tbstPageno.Visibility = BarItemVisibility.Always
                    tbtnFirstPg.Visibility = BarItemVisibility.Always
                    tbtnPrevPg.Visibility = BarItemVisibility.Always
                    tbtnNextPg.Visibility = BarItemVisibility.Always
                    tbtnPrevDoc.Visibility = BarItemVisibility.Always
                    bstDoc.Visibility = BarItemVisibility.Always
                    tbtnNextDoc.Visibility = BarItemVisibility.Always
                    tbtnLastPg.Visibility = BarItemVisibility.Always
                    tbtnActualSize.Visibility = BarItemVisibility.Always
                    tbtnFitHeight.Visibility = BarItemVisibility.Always
                    tbtnFitWidth.Visibility = BarItemVisibility.Always
                    tbtnfitpage.Visibility = BarItemVisibility.Always

                    ' The focused page supplies the id, image file path and position that later
                    ' page-level actions and the page caption use.
                    If dvScan.GetFocusedPageInfo IsNot Nothing Then
                        iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
                        strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
                        iDoc_CrntPg = dvScan.CurrentPagePosition

                    End If
                    iDocPageCount = dvScan.GetFocusedDocumentPageCount
                    Dim icrntdocid As Integer = dvScan.GetFocusedDocInfo("DocId")

                    ' The document count is the number of rows in the Master table, and
                    ' CurrentDocIndx turns the focused DocId into its position. For example, the
                    ' third of five documents, on page 2 of 7, shows "Doc: 3/5" and "Page: 2/7".
                    iDocCnt = dsscan.Tables("Master").Rows.Count


                    iCrntDoc = CurrentDocIndx(icrntdocid)
                    bstDoc.Caption = "Doc: " & iCrntDoc & "/" & iDocCnt
                    tbstPageno.Caption = "Page: " & iDoc_CrntPg & "/" & iDocPageCount
                    ' Must run after iCrntDoc, iDocCnt, iDoc_CrntPg and iDocPageCount are set,
                    ' because it reads only those fields.
                    enable_Disable_prevNext()
                    ' With the dock panel hidden, only the menus are enabled (argument 1) and the
                    ' image is not reloaded. Otherwise the menus get 0 and the page file is loaded
                    ' into the viewer.
                    If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        Enable_Disable_Menus_Pageview(1)
                    Else
                        Enable_Disable_Menus_Pageview(0)
                        ' After an undo, blnundoaction is consumed and reset instead of reloading
                        ' the file, so the image already in the viewer is kept.
                        If blnundoaction = False Then
                            ' Releases any previous image before creating a new one, so the form
                            ' holds one GdPicture image at a time.
                            If Main_image_id <> 0 Then
                                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                                Main_image_id = 0
                            End If
                            If strCurrentfilename <> "" Then
                                Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                ' A zero id is treated as a failed load. In that case nothing new
                                ' is displayed and the zoom mode stays as it was.
                                If Main_image_id <> 0 Then
                                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                                    GdViewer1.ZoomMode = ViewerZoomMode.ZoomModeFitToViewer

                                End If
                            End If
                        Else
                            blnundoaction = False
                        End If

                    End If

                End If
            End If
            ' Runs whether or not the toggle was checked. If no page is focused, page view is
            ' forced off. The resulting CheckedChanged event does nothing, because the toggle is
            ' then unchecked.
            If dvScan.GetFocusedPageInfo Is Nothing Then
                tbtnPageView.Checked = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Enables document and page navigation from the shared counters. With three documents and the
    ''' third one current, Previous is on and Next is off. With one page or none, all four page
    ''' buttons are off.
    ''' </summary>
    Private Sub enable_Disable_prevNext()
        Try
            If iDocCnt <= 1 Then
                tbtnPrevDoc.Enabled = False
                tbtnNextDoc.Enabled = False
            Else
                If iCrntDoc = 1 Then
                    tbtnPrevDoc.Enabled = False
                    tbtnNextDoc.Enabled = True
                ElseIf iCrntDoc = iDocCnt Then
                    tbtnPrevDoc.Enabled = True
                    tbtnNextDoc.Enabled = False
                Else
                    tbtnNextDoc.Enabled = True
                    tbtnPrevDoc.Enabled = True
                End If

            End If
            If iDocPageCount <= 1 Then
                tbtnPrevPg.Enabled = False
                tbtnNextPg.Enabled = False
                tbtnFirstPg.Enabled = False
                tbtnLastPg.Enabled = False
            Else
                ' Page position is compared with 1 and with the page count, so it is expected to
                ' be one-based. A value outside that range falls through to the last branch and
                ' enables all four buttons.
                If iDoc_CrntPg = 1 Then
                    tbtnPrevPg.Enabled = False
                    tbtnFirstPg.Enabled = False
                    tbtnLastPg.Enabled = True
                    tbtnNextPg.Enabled = True
                ElseIf iDoc_CrntPg = iDocPageCount Then

                    tbtnPrevPg.Enabled = True
                    tbtnFirstPg.Enabled = True
                    tbtnLastPg.Enabled = False
                    tbtnNextPg.Enabled = False
                Else

                    tbtnPrevPg.Enabled = True
                    tbtnFirstPg.Enabled = True
                    tbtnLastPg.Enabled = True
                    tbtnNextPg.Enabled = True
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens PopupMenu1 at the mouse pointer's screen position when the caption button of the
    ''' clarity group is clicked.
    ''' </summary>
    Private Sub rpgClarity_CaptionButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Ribbon.RibbonPageGroupEventArgs) Handles rpgClarity.CaptionButtonClick
        Try
            PopupMenu1.ShowPopup(Cursor.Position)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub BarButtonItem52_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem52.ItemClick
        Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
