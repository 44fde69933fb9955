' Handles toolbar edits on scanned pages: choosing a green highlight, rotating pages left or
' right, and deleting the current page. Each edit adds a row to dtChanges with the action, view
' mode, dataset file name, page id and that page's file path. A rotated image is saved to a new
' file named Etmpscan<n+1> in a folder per page id, its PNG thumbnail is rebuilt, and the page row
' gets the new path. With tbtnPageView checked, the edit acts on the open image Main_image_id and
' ShowPageAfterChanges saves it. Otherwise each page selected in dvScan is loaded from disk, and
' SerialiseDataset runs after the batch. Errors go to WriteLog and are shown only when show_error
' is set.
Imports DevExpress.XtraBars
Imports System.Drawing.Imaging
Imports System.IO
Imports System.String
Imports System.Math
Imports GdPicture
Imports DevExpress.Printing.Preview
Imports DevExpress.Printing
Imports ZenvaVan.GalbeRio.ModMain
Imports DevExpress.XtraEditors

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fields"
#End Region

    ''' <summary>
    ''' Switches the viewer into highlight mode with a translucent green and sets area selection, so
    ''' the user's next drag marks the region to highlight.
    ''' </summary>
    Private Sub popgreen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popgreen.ItemClick
        Try
            Dim Clr1 As Color = Color.Lime
            ' An alpha of 100 out of 255 keeps text under the highlight visible. clr is assigned
            ' before the bitonal question, so it holds this green even when the user answers No.
            clr = Color.FromArgb(100, Clr1.R, Clr1.G, Clr1.B)
            ' A bitonal image is one bit per pixel and cannot show a translucent colour. The user
            ' confirms through message A237, and No leaves the glyph, flags and mouse mode as they
            ' were.
            If oGdPictureImaging.IsBitonal(Main_image_id) = True Then
                If XtraMessageBox.Show("Highlighting " & Message("A237"), _
                                       strDVTitleClient, _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            tbtnHighlight.LargeGlyph = My.Resources.highlight_green
            ' Highlight and stamp are exclusive modes, so turning one on clears the other.
            blnhighlight = True
            blnstamp = False
            Me.GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If show_error Then
                MessageBox.Show(expErr.ToString)
            End If
        End Try
    End Sub

#Region "Rotate"
    ''' <summary>
    ''' Rotates 90° counter-clockwise, because Rotate270FlipNone is 270° clockwise. In page view
    ''' only the open page turns; in the thumbnail view every selected page turns.
    ''' </summary>
    Private Sub tbtnRotateleft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotateleft.ItemClick
        Try
            ' Page view edits the in-memory image, so the viewer is redrawn at once and
            ' ShowPageAfterChanges writes the result to disk.
            If tbtnPageView.Checked = True Then
                oGdPictureImaging.Rotate(Main_image_id, RotateFlipType.Rotate270FlipNone)
                Me.GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drChanges As DataRow = dtChanges.NewRow
                ' In page view every action gets a fresh PKID, so each rotation is its own change
                ' entry.
                drChanges("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChanges("ActionId") = ActionId.RotateLeft
                drChanges("ViewMode") = 1
                drChanges("DSname") = "Scannerxml_" & dscounter & ".xml"
                drChanges("UndoFlag") = 0
                ' strCurrentfilename is read here, before ShowPageAfterChanges replaces it. The
                ' change row therefore keeps the path of the file as it was before the rotation.
                drChanges("Current_Pagename") = strCurrentfilename
                drChanges("Pageid") = iCurrtentPageID
                drChanges("Action Name") = "Rotate Left"
                dtChanges.Rows.Add(drChanges)

                ' ShowPageAfterChanges writes a new file instead of overwriting the old one. It
                ' updates strCurrentfilename and the page row, but it does not serialise the
                ' dataset.
                ShowPageAfterChanges()

                SetBlns()

                tbtnUndo.Enabled = True
            Else
                ' GetSelectedPageInfo returns DataRows whose PageId is used as the key into the
                ' Child table; an empty selection does nothing.
                Dim Rotatelist As New ArrayList
                Rotatelist = dvScan.GetSelectedPageInfo
                Dim iCount As Integer = 0
                If Rotatelist.Count > 0 Then
                    ' The counter advances once per batch, so every change row written for this
                    ' selection has the same PKID.
                    pkChangeid = pkChangeid + 1
                    While iCount < Rotatelist.Count
                        Dim dr As DataRow
                        dr = CType(Rotatelist.Item(iCount), DataRow)
                        ' Rows.Find needs PageId to be the primary key of the Child table; the row
                        ' found here is the one whose img and FileName are rewritten below.
                        Dim dr2 As DataRow = dsscan.Tables("Child").Rows.Find(dr("PageId"))
                        Dim filename As String
                        filename = dr2("FileName")
                        Dim Pid As Integer
                        Pid = dr2("PageId")
                        Dim drChanges As DataRow = dtChanges.NewRow
                        drChanges("PKID") = pkChangeid
                        drChanges("ActionId") = ActionId.RotateLeft
                        drChanges("ViewMode") = 0
                        drChanges("DSname") = "Scannerxml_" & dscounter & ".xml"
                        drChanges("UndoFlag") = 0
                        drChanges("Current_Pagename") = filename
                        drChanges("Pageid") = Pid
                        drChanges("Action Name") = "Rotate Left"
                        dtChanges.Rows.Add(drChanges)

                        Dim iImagehandle As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(filename)
                        ' A zero handle means the file could not be loaded. The method leaves at
                        ' once: change rows already added stay in dtChanges, pages processed
                        ' earlier keep their new files, and nothing is committed or serialised.
                        If iImagehandle = 0 Then
                            Exit Sub
                        End If
                        oGdPictureImaging.Rotate(iImagehandle, RotateFlipType.Rotate270FlipNone)

                        '---Naming Confusion resolved ---
                        Dim fname As String
                        Dim icounter As Integer
                        Dim s As Integer
                        ' A file name that starts with "_" has no edit counter yet, so it starts
                        ' at Etmpscan0 and the per-page folder is created. Every later save
                        ' assumes that folder already exists.
                        If filename.Substring(filename.LastIndexOf("\") + 1).StartsWith("_") Then
                            fname = "Etmpscan0"
                            System.IO.Directory.CreateDirectory(strScanFolderName & Pid)
                        Else
                            s = System.IO.Path.GetFileName(filename).IndexOf(".")
                            ' "Etmpscan" is 8 characters, so the digits run from index 8 to the
                            ' first dot. For "Etmpscan3.tif", s = 9, Substring(8, 1) = "3" and the
                            ' next name is Etmpscan4. A name without that prefix and number fails
                            ' the conversion and lands in the Catch.
                            icounter = CType((System.IO.Path.GetFileName(filename).Substring(8, s - 8)), Integer) + 1
                            fname = String.Format("Etmpscan{0}", icounter)
                        End If

                        ' EndsWith is case-sensitive, so an upper-case extension such as "TIF"
                        ' matches no branch. In that case no file is saved and filename keeps its
                        ' old path.
                        If filename.EndsWith("tif") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".tif"
                            ' icompression 0, 1 or 2 selects LZW, CCITT4 or JPEG. For any other
                            ' value no TIFF is written, although filename already holds the new
                            ' path.
                            If icompression = 0 Then
                                oGdPictureImaging.SaveAsTIFF(iImagehandle, strScanFolderName & Pid & "\" & fname & ".tif", TiffCompression.TiffCompressionLZW)
                            ElseIf icompression = 1 Then
                                oGdPictureImaging.SaveAsTIFF(iImagehandle, strScanFolderName & Pid & "\" & fname & ".tif", TiffCompression.TiffCompressionCCITT4)
                            ElseIf icompression = 2 Then
                                oGdPictureImaging.SaveAsTIFF(iImagehandle, strScanFolderName & Pid & "\" & fname & ".tif", TiffCompression.TiffCompressionJPEG)
                            End If
                        ElseIf filename.EndsWith("jpg") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".jpg"
                            oGdPictureImaging.SaveAsJPEG(iImagehandle, strScanFolderName & Pid & "\" & fname & ".jpg")
                        ElseIf filename.EndsWith("bmp") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".bmp"
                            oGdPictureImaging.SaveAsBMP(iImagehandle, strScanFolderName & Pid & "\" & fname & ".bmp")
                        ElseIf filename.EndsWith("png") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".png"
                            oGdPictureImaging.SaveAsPNG(iImagehandle, strScanFolderName & Pid & "\" & fname & ".png")
                        End If


                        ' The thumbnail is scaled to picwd by picht on a transparent background
                        ' and stored in the row's img column as PNG bytes. The thumbnail handle,
                        ' the bitmap and the stream are released here, and the full image is
                        ' released after the path update.
                        Dim thumbhandle As Integer = oGdPictureImaging.CreateThumbnailHQ(iImagehandle, picwd, picht, System.Drawing.Color.Transparent)
                        Dim btmp As System.Drawing.Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(thumbhandle)
                        Dim imageDataStream As New System.IO.MemoryStream()
                        btmp.Save(imageDataStream, System.Drawing.Imaging.ImageFormat.Png)
                        dr2("img") = imageDataStream.GetBuffer()
                        imageDataStream.Close()
                        imageDataStream.Dispose()
                        btmp.Dispose()
                        oGdPictureImaging.ReleaseGdPictureImage(thumbhandle)

                        '--- filename update----
                        dr2("FileName") = filename

                        '---End-----
                        oGdPictureImaging.ReleaseGdPictureImage(iImagehandle)
                        iCount = iCount + 1
                    End While
                    ' Commits the page rows once for the whole batch, then persists the dataset
                    ' through SerialiseDataset.
                    dsscan.Tables(1).AcceptChanges()
                    SerialiseDataset()
                    tbtnUndo.Enabled = True
                End If

            End If
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If show_error Then
                MessageBox.Show(expErr.ToString)
            End If
        Finally
            ' Runs on success, on the early exit and after an exception, so memory is reclaimed on
            ' every path.
            GC.Collect()
            OptimizeMemory()
        End Try
    End Sub

    ''' <summary>
    ''' The wider side is kept and the other side is multiplied by 1.5. For 200 by 100, w = 200 and
    ''' h = 150; for 100 by 200, h = 200 and w = 150.
    ''' </summary>
    Private Function maintain_aspectratio(ByVal wd As Integer, ByVal ht As Integer) As Size
        Dim w, h As Integer
        Dim sz As Size
        'Store image aspect ratio
        Dim nAspectRatio As Double = 1.5D
        Try
            ' ...Find the larger of width or height, get the other 
            ' ...dimension by multiplying the larger with aspect ratio	
            If wd > ht Then
                w = wd
                h = CType((nAspectRatio * ht), Integer)
            Else
                h = ht
                w = CType((nAspectRatio * wd), Integer)
            End If
            sz = New Size(wd, ht)
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If show_error Then
                MessageBox.Show(expErr.ToString)
            End If
        End Try
        Return sz
    End Function

    ''' <summary>
    ''' Saves Main_image_id as the next Etmpscan file of the current page, rebuilds the page
    ''' thumbnail, and points strCurrentfilename and the page row at the new file. It also counts
    ''' one more undo step.
    ''' </summary>
    Private Sub ShowPageAfterChanges()
        Try
            '---Naming Confusion resolved ---
            Dim fname As String
            Dim icounter, s As Integer
            ' Uses the same naming rule as the rotation loop: a "_" prefix starts at Etmpscan0 and
            ' creates the folder, and otherwise the number after "Etmpscan" is incremented.
            If strCurrentfilename.Substring(strCurrentfilename.LastIndexOf("\") + 1).StartsWith("_") Then
                fname = "Etmpscan0"
                System.IO.Directory.CreateDirectory(strScanFolderName & iCurrtentPageID)
            Else
                s = System.IO.Path.GetFileName(strCurrentfilename).IndexOf(".")
                icounter = CType((System.IO.Path.GetFileName(strCurrentfilename).Substring(8, s - 8)), Integer) + 1
                fname = String.Format("Etmpscan{0}", icounter)
            End If

            ' strCurrentfilename is reassigned before the save. If the save throws, the field
            ' already names a file that may not exist, while the page row still holds the old
            ' path.
            If strCurrentfilename.EndsWith("tif") Then
                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & fname & ".tif"
                If icompression = 0 Then
                    oGdPictureImaging.SaveAsTIFF(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & fname & ".tif", TiffCompression.TiffCompressionLZW)
                ElseIf icompression = 1 Then
                    oGdPictureImaging.SaveAsTIFF(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & fname & ".tif", TiffCompression.TiffCompressionCCITT4)
                ElseIf icompression = 2 Then
                    oGdPictureImaging.SaveAsTIFF(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & fname & ".tif", TiffCompression.TiffCompressionJPEG)
                End If
            ElseIf strCurrentfilename.EndsWith("jpg") Then
                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & fname & ".jpg"
                oGdPictureImaging.SaveAsJPEG(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & fname & ".jpg")
            ElseIf strCurrentfilename.EndsWith("bmp") Then
                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & fname & ".bmp"
                oGdPictureImaging.SaveAsBMP(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & fname & ".bmp")
            ElseIf strCurrentfilename.EndsWith("png") Then
                strCurrentfilename = strScanFolderName & iCurrtentPageID & "\" & fname & ".png"
                oGdPictureImaging.SaveAsPNG(Main_image_id, strScanFolderName & iCurrtentPageID & "\" & fname & ".png")
            End If

            ' The row is looked up by iCurrtentPageID in Tables(1). A missing row leaves dr2 as
            ' Nothing, and the thumbnail assignment then throws into the Catch.
            Dim dr2 As DataRow = dsscan.Tables(1).Rows.Find(iCurrtentPageID)
            Dim thumbhandle As Integer = oGdPictureImaging.CreateThumbnailHQ(Main_image_id, picwd, picht, System.Drawing.Color.Transparent)
            Dim btmp As System.Drawing.Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(thumbhandle)
            Dim imageDataStream As New System.IO.MemoryStream()
            btmp.Save(imageDataStream, System.Drawing.Imaging.ImageFormat.Png)
            dr2("img") = imageDataStream.GetBuffer()
            imageDataStream.Close()
            imageDataStream.Dispose()
            btmp.Dispose()
            oGdPictureImaging.ReleaseGdPictureImage(thumbhandle)

            '--- filename update----
            dr2(3) = strCurrentfilename

            ' Commits the new thumbnail and path. The undo counter rises only after all the
            ' earlier steps have succeeded.
            dsscan.Tables(1).AcceptChanges()
            iundocntr = iundocntr + 1
            tbtnUndo.Enabled = True
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If show_error Then
                MessageBox.Show(expErr.ToString)
            End If
        Finally
            OptimizeMemory()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Mirrors the left rotation with Rotate90FlipNone, which is 90° clockwise. The change rows are
    ''' tagged RotateRight.
    ''' </summary>
    Private Sub tbtnRotateright_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotateright.ItemClick
        Try
            If tbtnPageView.Checked = True Then
                Me.oGdPictureImaging.Rotate(Main_image_id, RotateFlipType.Rotate90FlipNone)
                Me.GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                Dim drChanges As DataRow = dtChanges.NewRow
                drChanges("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChanges("ActionId") = ActionId.RotateRight
                drChanges("ViewMode") = 1
                drChanges("DSname") = "Scannerxml_" & dscounter & ".xml"
                drChanges("UndoFlag") = 0
                drChanges("Current_Pagename") = strCurrentfilename
                drChanges("Pageid") = iCurrtentPageID
                drChanges("Action Name") = "Rotate Right"
                dtChanges.Rows.Add(drChanges)

                ShowPageAfterChanges()
                SetBlns()

                tbtnUndo.Enabled = True
            Else
                Dim RRotatelist As New ArrayList
                RRotatelist = dvScan.GetSelectedPageInfo
                Dim iCount As Integer = 0
                If RRotatelist.Count > 0 Then
                    ' As with the left rotation, the whole selection shares one PKID.
                    pkChangeid = pkChangeid + 1
                    While iCount < RRotatelist.Count
                        Dim dr As DataRow
                        dr = CType(RRotatelist.Item(iCount), DataRow)
                        Dim dr2 As DataRow = dsscan.Tables("Child").Rows.Find(dr("PageId"))
                        Dim filename As String
                        filename = dr2("FileName")
                        Dim Pid As Integer
                        Pid = dr2("PageId")
                        Dim drChanges As DataRow = dtChanges.NewRow
                        drChanges("PKID") = pkChangeid
                        drChanges("ActionId") = ActionId.RotateRight
                        drChanges("ViewMode") = 0
                        drChanges("DSname") = "Scannerxml_" & dscounter & ".xml"
                        drChanges("UndoFlag") = 0
                        drChanges("Current_Pagename") = filename
                        drChanges("Pageid") = Pid
                        drChanges("Action Name") = "Rotate Right"
                        dtChanges.Rows.Add(drChanges)

                        Dim iImagehandle As Integer = oGdPictureImaging.CreateGdPictureImageFromFile(filename)
                        ' Leaving here skips the commit, the serialisation and the OptimizeMemory
                        ' call below.
                        If iImagehandle = 0 Then
                            Exit Sub
                        End If
                        oGdPictureImaging.Rotate(iImagehandle, RotateFlipType.Rotate90FlipNone)

                        '---Naming Confusion resolved ---
                        Dim fname As String
                        Dim icounter As Integer
                        Dim s As Integer
                        If filename.Substring(filename.LastIndexOf("\") + 1).StartsWith("_") Then
                            fname = "Etmpscan0"
                            System.IO.Directory.CreateDirectory(strScanFolderName & Pid)
                        Else
                            s = System.IO.Path.GetFileName(filename).IndexOf(".")
                            icounter = CType((System.IO.Path.GetFileName(filename).Substring(8, s - 8)), Integer) + 1
                            fname = String.Format("Etmpscan{0}", icounter)
                        End If

                        If filename.EndsWith("tif") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".tif"
                            If icompression = 0 Then
                                oGdPictureImaging.SaveAsTIFF(iImagehandle, strScanFolderName & Pid & "\" & fname & ".tif", TiffCompression.TiffCompressionLZW)
                            ElseIf icompression = 1 Then
                                oGdPictureImaging.SaveAsTIFF(iImagehandle, strScanFolderName & Pid & "\" & fname & ".tif", TiffCompression.TiffCompressionCCITT4)
                            ElseIf icompression = 2 Then
                                oGdPictureImaging.SaveAsTIFF(iImagehandle, strScanFolderName & Pid & "\" & fname & ".tif", TiffCompression.TiffCompressionJPEG)
                            End If
                        ElseIf filename.EndsWith("jpg") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".jpg"
                            oGdPictureImaging.SaveAsJPEG(iImagehandle, strScanFolderName & Pid & "\" & fname & ".jpg")
                        ElseIf filename.EndsWith("bmp") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".bmp"
                            oGdPictureImaging.SaveAsBMP(iImagehandle, strScanFolderName & Pid & "\" & fname & ".bmp")
                        ElseIf filename.EndsWith("png") Then
                            filename = strScanFolderName & Pid & "\" & fname & ".png"
                            oGdPictureImaging.SaveAsPNG(iImagehandle, strScanFolderName & Pid & "\" & fname & ".png")
                        End If

                        Dim thumbhandle As Integer = oGdPictureImaging.CreateThumbnailHQ(iImagehandle, picwd, picht, System.Drawing.Color.Transparent)
                        Dim btmp As System.Drawing.Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(thumbhandle)
                        Dim imageDataStream As New System.IO.MemoryStream()
                        btmp.Save(imageDataStream, System.Drawing.Imaging.ImageFormat.Png)
                        dr2("img") = imageDataStream.GetBuffer()
                        imageDataStream.Close()
                        imageDataStream.Dispose()
                        btmp.Dispose()
                        oGdPictureImaging.ReleaseGdPictureImage(thumbhandle)

                        '--- filename update----
                        dr2("FileName") = filename

                        '---End----
                        oGdPictureImaging.ReleaseGdPictureImage(iImagehandle)
                        iCount = iCount + 1
                    End While
                    dsscan.Tables(1).AcceptChanges()
                    SerialiseDataset()
                    tbtnUndo.Enabled = True
                Else
                    ' An empty selection leaves before OptimizeMemory runs.
                    Exit Sub
                End If
            End If
            ' This call sits inside the Try rather than in a Finally, so it runs only when no
            ' exception occurs.
            OptimizeMemory()
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If show_error Then
                MessageBox.Show(expErr.ToString)
            End If
        End Try
    End Sub

#Region "Delete Page"
    ''' <summary>
    ''' After confirmation, deletes the page shown in page view, records the deletion, moves focus
    ''' to the previous page, and loads whatever page ends up focused. It then persists the dataset
    ''' and refreshes the page counter caption.
    ''' </summary>
    Private Sub tbtnPgViewDelPg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPgViewDelPg.ItemClick
        Try
            ' Message A304 asks for confirmation; any answer but Yes changes nothing.
            If XtraMessageBox.Show(Me, Message("A304"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If Main_image_id <> 0 Then
                    ' The open image is released before its row goes away, so no handle is left
                    ' for a deleted page. Main_image_id is reset to 0 so later code can test for
                    ' "no image".
                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    Main_image_id = 0
                End If

                Dim drChanges As DataRow = dtChanges.NewRow
                drChanges("PKID") = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                drChanges("ActionId") = ActionId.DeletePage
                drChanges("ViewMode") = 1
                drChanges("DSname") = "Scannerxml_" & dscounter & ".xml"
                drChanges("UndoFlag") = 0
                drChanges("Current_Pagename") = strCurrentfilename
                drChanges("Pageid") = iCurrtentPageID
                drChanges("Action Name") = "Delete Page"
                dtChanges.Rows.Add(drChanges)
                ' The change log is committed immediately here, unlike the rotations, which leave
                ' dtChanges rows uncommitted.
                dtChanges.AcceptChanges()

                Dim dr2 As DataRow = dsscan.Tables(1).Rows.Find(iCurrtentPageID)
                ' Focus moves to the previous page before the row is deleted, so the viewer never
                ' points at a removed row.
                dvScan.MovePosition(CustomLayoutControl.DVViewer.MoveTo.PreviousPage)
                dr2.Delete()
                dsscan.AcceptChanges()

                ' Clears any document left with no pages after the deletion.
                dvScan.DeleteAllEmptyDocument()

                tbtnUndo.Enabled = True
                ' With pages left, the focused page is reloaded from its file. A load that returns
                ' 0 leaves the viewer showing its last content.
                If dsscan.Tables(1).Rows.Count > 0 Then
                    strCurrentfilename = dvScan.GetFocusedPageInfo.Item("FileName")
                    iCurrtentPageID = dvScan.GetFocusedPageInfo.Item("PageId")
                    Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                    If Main_image_id <> 0 Then
                        GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                    End If
                Else
                    GdViewer1.Clear()
                End If
                iundocntr = iundocntr + 1
                ' The Select is an identity, so this is the row count of Child. Math.Max keeps
                ' ipagecnt from decreasing: with ipagecnt = 5 and 4 rows left, it stays 5.
                ipagecnt = Math.Max(ipagecnt, dsscan.Tables("Child").AsEnumerable().Select(Function(i)
                                                                            Return i
                                                                        End Function).Count)
                SerialiseDataset()
                enable_Disable_Import(0)
                SetBlns()
                iDocPageCount = dvScan.GetFocusedDocumentPageCount
                ' The caption reads, for example, "Page: 2/4", taken from the focused document's
                ' position and page count.
                tbstPageno.Caption = "Page: " & dvScan.CurrentPagePosition & "/" & iDocPageCount
            End If
            OptimizeMemory()
        Catch expErr As Exception
            WriteLog(expErr.ToString)
            If show_error Then
                MessageBox.Show(expErr.ToString)
            End If
        End Try
    End Sub


#End Region
End Class
End Namespace
