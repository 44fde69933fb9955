' Handles the scan-review form's document navigation, in-place image edits (negate, crop, eraser)
' and the syncing of profile fields for the focused document. All edits act on the single
' GdPicture image held in Main_image_id, which NextDoc and PrevDoc release and reload from the
' focused page's file. Negate and crop each append a row to dtChanges, keyed by the running
' pkChangeid and tagged with the current page's filename and id, and then call
' ShowPageAfterChanges. Cropping runs in order: reset crop draws an inset rectangle and switches
' to area selection, the spin edits or the mouse adjust it, and apply or close crop ends the
' session.
#Region " Imports "
Imports System.IO
Imports GalbeRio
#End Region
Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables "

#End Region

#Region " Functions/Subs "
    ''' <summary>
    ''' Moves to the next document, loads its first page into GdViewer1 and updates the counters. If
    ''' the profile panel is showing, it also refills the profile fields.
    ''' </summary>
    Private Sub NextDoc(ByVal bln As Boolean)
        Try
            ' The document move comes before the page move, so the page info read below belongs to
            ' the first page of the newly focused document.
            dvScan.MoveDocumentPosition(CustomLayoutControl.DVViewer.MoveTo.nextControl)
            dvScan.MovePosition(CustomLayoutControl.DVViewer.MoveTo.firstControl)

            Dim docid As Integer = dvScan.GetFocusedDocInfo("DocId")
            ' The caption pairs CurrentDocIndx of the focused DocId with the Master row count; for
            ' example, index 3 with 10 rows gives "Doc: 3/10".
            iCrntDoc = CurrentDocIndx(docid)
            Dim doccount As Integer = dsscan.Tables("Master").Rows.Count
            bstDoc.Caption = "Doc: " & iCrntDoc & "/" & doccount
            iDoc_CrntPg = 1
            ' A zero id means no image is held. Otherwise the old image is released before
            ' Main_image_id is overwritten, because afterwards its id is no longer kept anywhere
            ' in this code.
            If Not Main_image_id = 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
            iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
            iDocPageCount = dvScan.GetFocusedDocumentPageCount
            ' If loading fails, the id is 0 and the viewer keeps its previous display. The next
            ' navigation then skips the release step.
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Not Main_image_id = 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If
            ' The page counter restarts at 1, matching iDoc_CrntPg = 1 above.
            tbstPageno.Caption = "Page: 1/" & iDocPageCount
            enable_Disable_prevNext()

            ' Profile fields are refreshed only when DockPanel2 is visible and blnscanProf is
            ' True.
            If DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                If blnscanProf = True Then

                    arr = dvScan.GetSelectedDocInfo

                    ' With no selected document the method returns here, and the profile fields
                    ' keep their old values.
                    If arr.Count = 0 Then
                        Exit Sub
                    End If

                    Dim dr As DataRow = arr(0)
                    ' blnupdating stays True only while the fields are filled from stored profile
                    ' data.
                    blnupdating = True
                    ' Index 1 fills the batch controls from profpropbat. Any other index fills the
                    ' simple controls from PropProfSim.
                    If rdgScanner.SelectedIndex = 1 Then
                        profpropbat.getFileDetailsprofiledata(dr("DocId"))
                        txtBatDesc.Text = profpropbat.Desc
                        txtBatName.Text = profpropbat.FileName
                        ' The batch section value is assigned only after the tree focus and
                        ' GetSection_Batch have run for the same folder path.
                        setTreeFocusNode(profpropbat.FolderPath)
                        GetSection_Batch(profpropbat.FolderPath)
                        lkpBatSection.EditValue = profpropbat.Sectionid
                    Else
                        PropProfSim.getFileDetailsprofiledata(dr("DocId"))
                        txtSimDesc.Text = PropProfSim.Desc
                        txtSimFlNm.Text = PropProfSim.FileName
                        lkpSimSection.EditValue = PropProfSim.Sectionid
                    End If
                    blnupdating = False
                End If
            End If
        Catch ex As Exception
            ' Any failure is logged, and it is also shown in a message box only when show_error is
            ' set. The steps after the failing one are skipped.
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tbtnPrevDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevDoc.ItemClick
        PrevDoc(True)
    End Sub

    ''' <summary>
    ''' Same sequence as NextDoc, but it moves to the previous document.
    ''' </summary>
    Private Sub PrevDoc(ByVal bln As Boolean)
        Try
            dvScan.MoveDocumentPosition(CustomLayoutControl.DVViewer.MoveTo.previousControl)
            dvScan.MovePosition(CustomLayoutControl.DVViewer.MoveTo.firstControl)
            Dim docid As Integer = dvScan.GetFocusedDocInfo("DocId")
            Dim doccount As Integer = dsscan.Tables("Master").Rows.Count
            iCrntDoc = CurrentDocIndx(docid)
            iDoc_CrntPg = 1
            bstDoc.Caption = "Doc: " & iCrntDoc & "/" & doccount
            If Not Main_image_id = 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            End If
            strCurrentfilename = dvScan.GetFocusedPageInfo("FileName")
            iCurrtentPageID = dvScan.GetFocusedPageInfo("PageId")
            iDocPageCount = dvScan.GetFocusedDocumentPageCount
            Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
            If Not Main_image_id = 0 Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
            End If

            tbstPageno.Caption = "Page: 1/" & iDocPageCount
            enable_Disable_prevNext()

            If DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                If blnscanProf = True Then

                    arr = dvScan.GetSelectedDocInfo

                    If arr.Count = 0 Then
                        Exit Sub
                    End If

                    Dim dr As DataRow = arr(0)
                    blnupdating = True
                    If rdgScanner.SelectedIndex = 1 Then
                        profpropbat.getFileDetailsprofiledata(dr("DocId"))
                        txtBatDesc.Text = profpropbat.Desc
                        txtBatName.Text = profpropbat.FileName
                        setTreeFocusNode(profpropbat.FolderPath)
                        GetSection_Batch(profpropbat.FolderPath)
                        lkpBatSection.EditValue = profpropbat.Sectionid
                    Else
                        PropProfSim.getFileDetailsprofiledata(dr("DocId"))
                        txtSimDesc.Text = PropProfSim.Desc
                        txtSimFlNm.Text = PropProfSim.FileName
                        lkpSimSection.EditValue = PropProfSim.Sectionid
                    End If
                    blnupdating = False
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub tbtnNegate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNegate.ItemClick
        Try
            Dim dlgetdlbg As GdPicture.GdPictureStatus
            ' FxNegative changes Main_image_id in place. The display refresh and the change record
            ' happen only on an OK status.
            dlgetdlbg = oGdPictureImaging.FxNegative(Main_image_id)
            If dlgetdlbg = GdPicture.GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                ' PKID takes the next counter value and the counter advances with it; for example,
                ' pkChangeid 4 gives a row with PKID 5 and leaves pkChangeid at 5.
                Dim newrow As DataRow = dtChanges.NewRow
                newrow("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                newrow("ActionId") = ActionId.Negate
                newrow("ViewMode") = 1
                ' DSname embeds dscounter; for example, dscounter 2 gives "Scannerxml_2.xml".
                newrow("DSname") = "Scannerxml_" & dscounter & ".xml"
                newrow("UndoFlag") = 0
                ' The page filename and page id tie the change to the page that was displayed when
                ' it was made.
                newrow("Current_Pagename") = strCurrentfilename
                newrow("Pageid") = iCurrtentPageID
                newrow("Action Name") = "Negate"
                dtChanges.Rows.Add(newrow)
                ShowPageAfterChanges()
                SetBlns()
            Else
                WriteLog("Erode not done")
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts a crop session by replacing any existing rectangle with one inset by 15 on every side
    ''' of the displayed area.
    ''' </summary>
    Private Sub tbtnResetCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnresetcrop.ItemClick
        Try


            Dim maxWidth As Integer
            Dim maxHeight As Integer
            Dim left, top As Integer
            GdViewer1.ClearRect()
            GdViewer1.GetDisplayedArea(left, top, maxWidth, maxHeight)
            ' Width and height shrink by 30 so that the margin is 15 on both sides; for example,
            ' area (0,0,800,600) gives a rectangle at (15,15) sized 770x570.
            GdViewer1.SetRectCoordinatesOnDocument(left + 15, top + 15, maxWidth - 30, maxHeight - 30)
            ' Area-selection mode lets the user drag and resize the rectangle before applying it.
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection


        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Crops Main_image_id in place to the current rectangle and records the change.
    ''' </summary>
    Private Sub tbtnApplyCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnapplycrop.ItemClick
        Try
            tbtnUndo.Enabled = True
            ' The rectangle is read into the form-level x1, y1, wd and ht1, so those fields keep
            ' the last crop area after this handler ends.
            GdViewer1.GetRectCoordinatesOnDocument(x1, y1, wd, ht1)

            ' Crop's return value is not examined, so the change row below is added whatever Crop
            ' returns.
            oGdPictureImaging.Crop(Main_image_id, x1, y1, wd, ht1)

            GdViewer1.ClearRect()
            GdViewer1.DisplayFromGdPictureImage(Main_image_id)

            Dim newrow As DataRow = dtChanges.NewRow
            newrow("PKID") = pkChangeid + 1
            pkChangeid = pkChangeid + 1
            newrow("ActionId") = ActionId.Crop
            newrow("ViewMode") = 1
            newrow("DSname") = "Scannerxml_" & dscounter & ".xml"
            newrow("UndoFlag") = 0
            newrow("Current_Pagename") = strCurrentfilename
            newrow("Pageid") = iCurrtentPageID
            newrow("Action Name") = "Crop"
            dtChanges.Rows.Add(newrow)
            ShowPageAfterChanges()
            ' Hiding the crop bar and restoring the default mouse mode ends the session begun by
            ' reset crop.
            BarCrop.Visible = False
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeDefault

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four spin-edit handlers reads the current rectangle and replaces exactly one of
    ''' left, top, width or height. They do nothing when no rectangle exists.
    ''' </summary>
    Private Sub RepositoryItemSpinEditHeight_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditHeight.EditValueChanged
        Try

            ' These locals shadow the form-level x1 and y1, so these handlers never change the
            ' crop fields used by apply crop. Here x and y hold the width and height.
            Dim h, x, y, y1, x1 As Integer
            If GdViewer1.IsRect = True Then
                h = CType(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue, Integer)
                GdViewer1.GetRectCoordinatesOnDocument(x1, y1, x, y)
                ' For example, rectangle (15,15,770,570) with the height spin set to 400 becomes
                ' (15,15,770,400).
                GdViewer1.SetRectCoordinatesOnDocument(x1, y1, x, h)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub RepositoryItemSpinEditLeft_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditLeft.EditValueChanged
        Try

            Dim L, x, y, y1, x1 As Integer
            If GdViewer1.IsRect = True Then
                L = CType(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue, Integer)
                GdViewer1.GetRectCoordinatesOnDocument(x1, y1, x, y)
                ' Only the left coordinate changes; top, width and height are kept.
                GdViewer1.SetRectCoordinatesOnDocument(L, y1, x, y)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub RepositoryItemSpinEditTop_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditTop.EditValueChanged

        Try
            Dim T, x, y, y1, x1 As Integer
            If GdViewer1.IsRect = True Then
                T = CType(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue, Integer)
                GdViewer1.GetRectCoordinatesOnDocument(x1, y1, x, y)
                ' Only the top coordinate changes; left, width and height are kept.
                GdViewer1.SetRectCoordinatesOnDocument(x1, T, x, y)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub RepositoryItemSpinEditWidth_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepositoryItemSpinEditWidth.EditValueChanged
        Try


            Dim w, x, y, y1, x1 As Integer
            If GdViewer1.IsRect = True Then
                w = CType(CType(sender, DevExpress.XtraEditors.SpinEdit).EditValue, Integer)
                GdViewer1.GetRectCoordinatesOnDocument(x1, y1, x, y)
                ' Only the width changes; left, top and height are kept.
                GdViewer1.SetRectCoordinatesOnDocument(x1, y1, w, y)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After the user reshapes the rectangle, its width and height are copied into the spin
    ''' controls. Left and top are not copied back.
    ''' </summary>
    Private Sub GdViewer1_RectEditedByUser() Handles GdViewer1.RectEditedByUser
        Try

            Dim x, y, h, w As Integer
            If GdViewer1.IsRect = True Then
                GdViewer1.GetRectCoordinatesOnDocument(x, y, w, h)
                tbspnHeight.EditValue = h
                tbspnWidth.EditValue = w
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Ends a crop session without cropping, by clearing the rectangle and restoring the default
    ''' mouse mode.
    ''' </summary>
    Private Sub tbtnCloseCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnclosecrop.ItemClick
        Try
            GdViewer1.ClearRect()
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeDefault
            BarCrop.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmgdpict_scanner_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If GdViewer1.Visible = True Then
                Dim intcrnt As Integer
                intcrnt = GdViewer1.ZoomMode
                ' Reassigning the current zoom mode and then refreshing makes the viewer apply
                ' that mode again at the new size.
                GdViewer1.ZoomMode = intcrnt
                GdViewer1.Refresh()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the batch profile data for the first selected document when the section changes, but
    ''' only when blnscanProf is True.
    ''' </summary>
    Private Sub lkpBatSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkpBatSection.EditValueChanged
        Dim arrpageinfo As New ArrayList
        Try

            If blnscanProf = True Then
                arrpageinfo = dvScan.GetSelectedDocInfo
                If arrpageinfo.Count > 0 Then
                    Dim dr As DataRow = arrpageinfo(0)
                    Dim strpath As String
                    ' A focused node whose Path is "DV" stores strfolderid instead of its own
                    ' path. Any other node stores its Path value.
                    If trvBatLocation.FocusedNode("Path") = "DV" Then
                        strpath = strfolderid
                    Else
                        strpath = CType(trvBatLocation.FocusedNode("Path"), String)
                    End If
                    ' The description comes from txtBatDesc. An empty string is passed in the
                    ' sixth position, and the OCR mode is fixed to NotdoOCRImport.
                    profpropbat.setFiledetailsprofiledata(dr("DocId"), dr("DocName"), strpath, CType(lkpBatSection.EditValue, String), txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Turns on the freehand eraser.
    ''' </summary>
    Private Sub tbtnErase_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnErase.ItemClick
        Try
            ' The cursor is saved only when erasing is not already on, so clicking again does not
            ' overwrite the saved cursor.
            If blnerase = False Then
                defaultcursor = GdViewer1.Cursor
            End If

            SetBlns()
            ' The flag is set after SetBlns has run.
            blnerase = True

            GdViewer1.Cursor = defaultcursor
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub GdViewer1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GdViewer1.MouseMove
        Try
            ' Erasing happens only while the left button is held and both blnmousedown and
            ' blnerase are True. Because And is used, all three conditions are always evaluated.
            If e.Button = MouseButtons.Left And blnmousedown = True And blnerase = True Then
                Dim x As Integer
                Dim y As Integer

                ' The positions are in document coordinates, so the paint lands on the image
                ' pixels under the mouse whatever the zoom.
                x = GdViewer1.GetMouseLeftInDocument
                y = GdViewer1.GetMouseTopInDocument
                Dim scaling As Double
                scaling = GdViewer1.Zoom * erasersize

                ' Paints a white filled ellipse of erasersize by erasersize onto the image in
                ' place. The display is then refreshed.
                oGdPictureImaging.DrawFilledEllipse(Main_image_id, x, y, erasersize, erasersize, Drawing.Color.White)

                GdViewer1.DisplayFromGdPictureImage(Main_image_id)

                ' OptimizeMemory is called on every qualifying mouse move during an erase drag.
                MainModule.OptimizeMemory()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The contrast, gamma and brightness buttons share this handler, and its only action is
    ''' calling SetBlns.
    ''' </summary>
    Private Sub ttBarContrast_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ttBarContrast.ItemClick, ttbarGamma.ItemClick, ttbarbrightness.ItemClick
        Try
            SetBlns()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Turns on selection erase in area-selection mode.
    ''' </summary>
    Private Sub tbtnSelectionErase_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSelectionErase.ItemClick
        Try
            ' The check uses blnerase, not blnselectionerase, so the cursor is saved only while
            ' the freehand eraser is off.
            If blnerase = False Then
                defaultcursor = GdViewer1.Cursor
            End If

            SetBlns()
            blnselectionerase = True
            GdViewer1.Cursor = defaultcursor
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseModeAreaSelection
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Forwards the event to NewCabinetFolder with the same folder flag and path, plus True as the
    ''' third argument.
    ''' </summary>
    Private Sub frmOpVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOpVault.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


#End Region

End Class
End Namespace
