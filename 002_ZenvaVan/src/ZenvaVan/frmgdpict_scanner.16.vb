' Lets the user edit scanned page images with GdPicture filters and undo those edits, from the
' scanner form's toolbar. Each image handler changes the image held in Main_image_id, shows it
' again in GdViewer1 and adds a row to dtChanges. Each row records an action id, a view mode, the
' page id, the page's file name and the XML snapshot name built from dscounter. SerialiseDataset
' writes dsscan to numbered Scannerxml_N.xml files in strScanFolderName, and deserialisedataset
' reads one back. Undo walks dtChanges from the newest row and restores either a page image or a
' whole dataset snapshot. Reset returns everything to snapshot 0.
Imports GdPicture
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.DataSet
Imports System.Drawing.Imaging
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Despeckles the current image, then logs the change. Like the other filter handlers, it only
    ''' adds a change row and refreshes when GdPicture returns OK; any other status leaves dtChanges
    ''' and the display as they were.
    ''' </summary>
    Private Sub tbtnDespek_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDespek.ItemClick
        Try
            tbtnUndo.Enabled = True
            ' The filter works in place on the image handle Main_image_id, so the viewer must be
            ' told to display it again before the change is visible.
            Dim changeval As GdPictureStatus = oGdPictureImaging.FxDespeckle(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                ' PKID comes from the form-level counter, so each row gets the next number: if
                ' pkChangeid is 4, the row gets 5 and the counter becomes 5.
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.Despeckle
                ' ViewMode 1 marks an image edit, and undo takes its image-restoring branch when
                ' it reads 1 from column index 2.
                drchange.Item("ViewMode") = 1
                ' Stores the snapshot name built from the current dscounter, the same name that
                ' SerialiseDataset would write next; undo can later load this file by name.
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                ' The page's file name and id are saved so that undo can reload this file and find
                ' the page row again.
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Despeckle"
                dtChanges.Rows.Add(drchange)
                ' Refreshing comes before SetBlns, so the page is shown again before any drawing
                ' or crop tool mode is switched off.
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Turns off every interactive tool mode: it hides the crop bar, clears the erase, highlight,
    ''' stamp and selection-erase flags and restores the default cursor. Handlers call it so that no
    ''' tool stays armed after another action.
    ''' </summary>
    Private Sub SetBlns()
        Try
            BarCrop.Visible = False
            blnerase = False
            blnhighlight = False
            blnstamp = False
            blnselectionerase = False
            GdViewer1.Cursor = defaultcursor
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Straightens the current image with GdPicture's automatic deskew and logs a change row the
    ''' same way as the despeckle handler.
    ''' </summary>
    Private Sub tbtnDeskew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDeskew.ItemClick
        Try
            tbtnUndo.Enabled = True
            Dim changeval As GdPictureStatus = oGdPictureImaging.AutoDeskew(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.Deskew
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Deskew"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Starts a crop. It does not cut anything; it draws a selection rectangle and shows the crop
    ''' bar so the user can adjust it.
    ''' </summary>
    Private Sub tbtnCrop_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCrop.ItemClick
        Dim areaHeight, areaLeft, areaTop, areaWidth, rectHeight, rectLeft, rectTop, rectWidth As Integer
        Try
            GdViewer1.ClearRect()
            SetBlns()
            GdViewer1.GetDisplayedArea(areaLeft, areaTop, areaWidth, areaHeight)
            ' Insets the rectangle 15 units on each side of the visible area. For a displayed area
            ' of 0,0,800,600 the rectangle is 15,15,770,570.
            GdViewer1.SetRectCoordinatesOnDocument(areaLeft + 15, areaTop + 15, areaWidth - 30, areaHeight - 30)
            ' Area-selection mode lets the user drag or resize the rectangle that was just drawn.
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection
            ' Reads the rectangle back from the viewer so the height and width spinners match what
            ' the viewer actually holds.
            If GdViewer1.IsRect() Then
                GdViewer1.GetRectCoordinatesOnDocument(rectLeft, rectTop, rectWidth, rectHeight)
                tbspnHeight.EditValue = rectHeight
                tbspnWidth.EditValue = rectWidth
            End If
            BarCrop.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Crops empty borders off the current image and logs a "Remove Border" change row if GdPicture
    ''' reports OK.
    ''' </summary>
    Private Sub tbtnBorderRemoval_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnBorderRemoval.ItemClick
        Try
            Dim changeval As GdPictureStatus = oGdPictureImaging.CropBorders(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.RemoveBorder
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Remove Border"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies GdPicture's dilate filter to the current image; the change row is built with the
    ''' same fields as the other filter handlers.
    ''' </summary>
    Private Sub tbtnDilate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnDilate.ItemClick
        Try
            Dim changeval As GdPictureStatus = oGdPictureImaging.FxDilate(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.Erode
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Erode"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Applies GdPicture's erode filter to the current image; on OK it refreshes the display and
    ''' appends a change row like the other filter handlers.
    ''' </summary>
    Private Sub tbtnErode_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnErode.ItemClick
        Try
            Dim changeval As GdPictureStatus = oGdPictureImaging.FxErode(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.Dilate
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Dilate"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Throws away every edit after the user confirms. It reloads the base snapshot, clears the
    ''' undo history, frees the image and removes working files from the scan folder.
    ''' </summary>
    Private Sub tbtnReset_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnReset.ItemClick
        Try
            ' Any answer other than Yes leaves everything unchanged.
            If Not DevExpress.XtraEditors.XtraMessageBox.Show(Me, MainModule.Message("A248"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then Exit Sub
            ' Scannerxml_0.xml is the base snapshot; everything after it is discarded.
            deserialisedataset("Scannerxml_0.xml")
            dvScan.ViewExpandAll()
            ' Setting the counter to 1 makes the next SerialiseDataset write Scannerxml_1.xml, so
            ' the base file is not overwritten.
            dscounter = 1
            iundocntr = 0
            ' A handle of 0 means no image is loaded, so release and clear happen only when a
            ' handle exists.
            If Main_image_id <> 0 Then
                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                Main_image_id = 0
                GdViewer1.Clear()
            End If
            ttbarblue.EditValue = 0
            ttbarRed.EditValue = 0
            ttbargreen.EditValue = 0
            ttBarContrast.EditValue = 0
            ttbarGamma.EditValue = 0
            ttbarbrightness.EditValue = 0
            ' The history is emptied, so undo has nothing left to walk; the undo button is turned
            ' off further down to match.
            dtChanges.Clear()
            ' Every subfolder of the scan folder is deleted recursively.
            Dim di As New IO.DirectoryInfo(strScanFolderName)
            Dim diar1 As IO.DirectoryInfo() = di.GetDirectories()
            Dim dra As IO.DirectoryInfo
            For Each dra In diar1
                dra.Delete(True)
            Next
            Dim dra1 As IO.FileInfo
            Dim diar2 As IO.FileInfo() = di.GetFiles("*.xml")
            For Each dra1 In diar2
                ' The ends-with test keeps the base snapshot Scannerxml_0.xml and deletes the
                ' other XML snapshots.
                If Not dra1.Name.ToLower.EndsWith("0.xml") Then
                    dra1.Delete()
                End If
            Next

            tbtnPageView.Checked = False
            tbtnUndo.Enabled = False
            tbtnThumbnail.Checked = True
            enable_Disable_Import(1)
            SetBlns()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Converts the current image to 1 bit per pixel (black and white) and logs the change if
    ''' GdPicture reports OK.
    ''' </summary>
    Private Sub tbtnBnW_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnBnW.ItemClick
        Try
            Dim changeval As GdPictureStatus = oGdPictureImaging.ConvertTo1Bpp(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.Blacknwhite
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Convert to Black n White"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Converts the current image to 8-bit grayscale and logs the change if GdPicture reports OK.
    ''' </summary>
    Private Sub tbtnGrayS_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnGrayS.ItemClick
        Try
            Dim changeval As GdPictureStatus = oGdPictureImaging.ConvertTo8BppGrayScale(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.GrayScale
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Convert to Gray"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Converts the current image to 24-bit RGB and logs the change if GdPicture reports OK.
    ''' </summary>
    Private Sub tbtnRGB_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRGB.ItemClick
        Try
            Dim changeval As GdPictureStatus = oGdPictureImaging.ConvertTo24BppRGB(Main_image_id)
            If changeval = GdPictureStatus.OK Then
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drchange As DataRow = dtChanges.NewRow()
                drchange.Item("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drchange.Item("ActionId") = ActionId.Color
                drchange.Item("ViewMode") = 1
                drchange.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                drchange.Item("UndoFlag") = 0
                drchange.Item("Current_Pagename") = strCurrentfilename
                drchange.Item("Pageid") = iCurrtentPageID
                drchange.Item("Action Name") = "Convert to Color"
                dtChanges.Rows.Add(drchange)
                ShowPageAfterChanges()
                SetBlns()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves the whole dsscan dataset as the next numbered snapshot, which undo can later load.
    ''' </summary>
    Private Sub SerialiseDataset()
        Try
            Dim writer As StreamWriter
            Dim ser As XmlSerializer
            ser = New XmlSerializer(dsscan.GetType)
            ' The folder name is joined without a separator, so strScanFolderName must already end
            ' with one; the same applies in deserialisedataset.
            writer = New StreamWriter(strScanFolderName & "Scannerxml_" & dscounter & ".xml")
            ser.Serialize(writer, dsscan)
            writer.Close()
            ser = Nothing
            ' The counter goes up only after a write that succeeded; if an exception is thrown,
            ' the number is used again next time.
            dscounter = dscounter + 1
            tbtnUndo.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        Finally
            ' This runs whether or not the write succeeded.
            MainModule.OptimizeMemory()
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' A double click on the viewer switches the form back from page view to thumbnail view.
    ''' </summary>
    Private Sub GdViewer1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GdViewer1.DoubleClick
        Try
            tbtnPageView.Checked = False
            tbtnThumbnail.Checked = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Replaces dsscan with the contents of a snapshot file in the scan folder and binds it to
    ''' dvScan again. If reading fails, the error is logged and dsscan keeps its old contents.
    ''' </summary>
    Private Sub deserialisedataset(ByVal strxmlname As String)
        Try
            strxmlname = strScanFolderName & strxmlname
            Dim reader As StreamReader
            Dim ser As XmlSerializer
            ser = New XmlSerializer(dsscan.GetType)
            reader = New StreamReader(strxmlname)
            ' Assigning the deserialized object replaces the dataset instance, so code that held
            ' the old dsscan reference does not see the new data.
            dsscan = ser.Deserialize(reader)
            reader.Close()
            dvScan.Databind(dsscan, False)
            Application.DoEvents()
            ser = Nothing
            GC.Collect()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        Finally
            MainModule.OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the newest change that is not undone yet. Rows are read by index: 2 is the view mode,
    ''' 4 the undo flag, 5 the page file name and 6 the page id. Image edits reload the recorded
    ''' page file, while other changes and page deletions reload an earlier dataset snapshot.
    ''' </summary>
    Private Sub tbtnundo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnUndo.ItemClick
        Try
            blnundoaction = True
            SetBlns()
            Dim intval As Integer
            Dim cntval As Integer
            Dim intundoid As Integer
            ' Walks from the newest row back; the first row whose undo flag is still 0 is the one
            ' undone.
            For cntval = dtChanges.Rows.Count - 1 To 0 Step -1
                Dim drchange As DataRow = dtChanges.Rows(cntval)

                If drchange.Item(4) = 0 Then
                    ' View mode 1 is what the image handlers store, so this branch handles image
                    ' edits and deleted pages.
                    If drchange.Item(2) = 1 Then
                        intval = cntval
                        ' intval keeps the index of the row being undone; if it ends as 0, the
                        ' undo button is turned off at the end.
                        iundocntr = iundocntr - 1
                        drchange.Item(4) = 1
                        intundoid = drchange.Item("PKID")
                        If drchange.Item(6) IsNot DBNull.Value Then
                            iCurrtentPageID = drchange.Item(6)

                        End If
                        strCurrentfilename = drchange.Item(5).ToString
                        ' The flag is committed before any reload, so a later failure still leaves
                        ' this row marked as undone.
                        dtChanges.AcceptChanges()
                        If Not drchange.Item("ActionID") = ActionId.DeletePage Then
                            ' The page row is found by its key, so iCurrtentPageID must match a
                            ' row in table 1 of the current dsscan.
                            Dim drscan As DataRow = dsscan.Tables(1).Rows.Find(iCurrtentPageID)
                            drscan.Item("FileName") = strCurrentfilename
                            If Main_image_id <> 0 Then
                                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                            End If
                            ' An empty file name leaves the page without a loaded image, and
                            ' Main_image_id keeps the handle that was just released.
                            If strCurrentfilename <> "" Then
                                Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                If Not Main_image_id = 0 Then
                                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                                    ' A small high-quality copy is made at picwd by picht and
                                    ' saved as PNG bytes in the page row's img column, so the
                                    ' thumbnail matches the restored image.
                                    Dim pageimageid As Integer = oGdPictureImaging.CreateThumbnailHQ(Main_image_id, picwd, picht, Color.Transparent)
                                    If pageimageid <> 0 Then
                                        Dim bmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(pageimageid)
                                        Dim pageImgstream As New IO.MemoryStream
                                        bmp.Save(pageImgstream, ImageFormat.Png)
                                        drscan.Item("img") = pageImgstream.GetBuffer()
                                        pageImgstream.Close()
                                        pageImgstream.Dispose()
                                        bmp.Dispose()
                                        oGdPictureImaging.ReleaseGdPictureImage(pageimageid)
                                    End If
                                End If
                            End If
                            dsscan.Tables(1).AcceptChanges()
                            dvScan.SetPageFocus(drscan.Item("DocId"), drscan.Item("PageId"))

                        Else
                            ' A deleted page cannot be restored from a file, so this branch looks
                            ' for the snapshot to return to.
                            Dim strfilename As String
                            If Not cntval = 0 Then
                                For iundo As Integer = cntval - 1 To 0 Step -1
                                    ' Searching backwards, earlier rows with the same PKID are
                                    ' marked as undone together. The first undone-flag-0 row with
                                    ' another PKID gives its DSname. For example, undoing PKID 3
                                    ' with PKID 2 still active loads PKID 2's snapshot name.
                                    If dtChanges.Rows.Item(iundo).Item(4) = 0 Then
                                        If dtChanges.Rows.Item(iundo).Item("PKID") = intundoid Then
                                            dtChanges.Rows.Item(iundo).Item(4) = 1
                                            If iundo = 0 Then
                                                strfilename = "Scannerxml_0.xml"
                                            End If
                                        Else
                                            strfilename = dtChanges.Rows.Item(iundo).Item("DSname")
                                            Exit For
                                        End If
                                    End If
                                Next
                                ' An uninitialised string compares equal to "" here, so when no
                                ' earlier row supplied a name, the base snapshot is loaded and
                                ' undo is turned off.
                                If strfilename = "" Then
                                    strfilename = "Scannerxml_0.xml"
                                    tbtnUndo.Enabled = False
                                End If

                            Else
                                strfilename = "Scannerxml_0.xml"
                                tbtnUndo.Enabled = False
                            End If
                            dtChanges.AcceptChanges()
                            deserialisedataset(strfilename)
                            ' Applies the recorded file name to the page row in the reloaded
                            ' dataset, then rebuilds its image and thumbnail as in the branch
                            ' above.
                            Dim drscan1 As DataRow = dsscan.Tables(1).Rows.Find(iCurrtentPageID)
                            drscan1.Item("FileName") = strCurrentfilename
                            If Main_image_id <> 0 Then
                                oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                            End If
                            If strCurrentfilename <> "" Then
                                Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                If Not Main_image_id = 0 Then
                                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                                    Dim pageimageid As Integer = oGdPictureImaging.CreateThumbnailHQ(Main_image_id, picwd, picht, Color.Transparent)
                                    If pageimageid <> 0 Then
                                        Dim bmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(pageimageid)
                                        Dim pageImgstream As New IO.MemoryStream
                                        bmp.Save(pageImgstream, ImageFormat.Png)
                                        drscan1.Item("img") = pageImgstream.GetBuffer()
                                        pageImgstream.Close()
                                        pageImgstream.Dispose()
                                        bmp.Dispose()
                                        oGdPictureImaging.ReleaseGdPictureImage(pageimageid)
                                    End If
                                End If
                            End If
                            dsscan.Tables(1).AcceptChanges()
                            dvScan.SetPageFocus(drscan1.Item("DocId"), drscan1.Item("PageId"))
                            ' The caption is rebuilt from the focused document, because the
                            ' reloaded snapshot may have a different page count, for example
                            ' "Page: 2/5".
                            iDocPageCount = dvScan.GetFocusedDocumentPageCount
                            tbstPageno.Caption = "Page: " & dvScan.CurrentPagePosition & "/" & iDocPageCount
                        End If
                        ' After an image-level undo the form shows the single page rather than
                        ' thumbnails.
                        tbtnPageView.Checked = True
                        tbtnThumbnail.Checked = False
                        Exit For
                    ElseIf drchange.Item(2) = 0 Then
                        Dim strfilename As String
                        tbtnPageView.Checked = False
                        intval = cntval
                        tbtnThumbnail.Checked = True
                        drchange.Item(4) = 1
                        intundoid = drchange.Item("PKID")
                        If drchange.Item(6) IsNot DBNull.Value Then
                            iCurrtentPageID = drchange.Item(6)
                        End If
                        strCurrentfilename = drchange.Item(5).ToString
                        ' The same backward search as in the deleted-page branch: it takes the
                        ' newest earlier row that is not undone and falls back to
                        ' Scannerxml_0.xml.
                        If Not cntval = 0 Then
                            For iundo As Integer = cntval - 1 To 0 Step -1
                                If dtChanges.Rows.Item(iundo).Item(4) = 0 Then
                                    If dtChanges.Rows.Item(iundo).Item("PKID") = intundoid Then
                                        dtChanges.Rows.Item(iundo).Item(4) = 1
                                        If iundo = 0 Then
                                            strfilename = "Scannerxml_0.xml"
                                        End If
                                    Else
                                        strfilename = dtChanges.Rows.Item(iundo).Item("DSname")
                                        Exit For
                                    End If
                                End If
                            Next
                            If strfilename = "" Then
                                strfilename = "Scannerxml_0.xml"
                                tbtnUndo.Enabled = False
                            End If

                        Else
                            strfilename = "Scannerxml_0.xml"
                            tbtnUndo.Enabled = False
                        End If
                        dtChanges.AcceptChanges()
                        deserialisedataset(strfilename)
                        Exit For
                    End If
                End If
            Next
            ' intval stays 0 when the first row was undone or when no row was found, and in both
            ' cases nothing older is left to undo.
            If intval = 0 Then
                tbtnUndo.Enabled = False

            End If
            enable_Disable_Import(1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub

#Region "Drag and Drop Method's"
    ''' <summary>
    ''' Remembers which document was selected when the mouse went down, but only while the dock
    ''' panel is visible.
    ''' </summary>
    Private Sub dvScan_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dvScan.MouseDown
        Try
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                prevdocid = dvScan.GetSelectedDocInfo(0)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens the document context menu when the dock panel is visible. The merge-with-previous and
    ''' merge-with-next items are hidden when the first scanner option (index 0) is selected.
    ''' </summary>
    Private Sub dvScan_PerformDocumentRightClick(ByVal e As System.Windows.Forms.MouseEventArgs) Handles dvScan.PerformDocumentRightClick
        Try
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                If rdgScanner.SelectedIndex = 0 Then
                    popbtndocMergeprev.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    popbtndocMergNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                Else
                    popbtndocMergeprev.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    popbtndocMergNext.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                End If
                popDocument.ShowPopup(e.Location)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    Private Sub dvScan_PerformPageRightClick(ByVal e As System.Windows.Forms.MouseEventArgs) Handles dvScan.PerformPageRightClick
        Try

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
