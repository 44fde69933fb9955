' Handles the scanner form's image-editing and housekeeping events. Toolbar handlers set the mode
' flags (blnhighlight, blnstamp, blnerase) that the viewer's MouseUp handler reads when it commits
' a selection rectangle onto the main GdPicture image. Each committed edit is appended as a row to
' dtChanges and followed by ShowPageAfterChanges. Format-combo handlers keep blndonescanning, the
' OCR checkbox and the scan-mode combos consistent with the chosen format. Cancel and Close
' discard scanned pages and reset counters and buttons. setTreeFocusNode re-synchronises the
' batch-location tree with strfolderid when its dock panel reappears.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Io
Imports GdPicture
Imports GdPicture.DVConverion
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Mouse-up commits the pending edit. The highlight/erase branch runs only after a recorded
    ''' mouse-down. The selection-erase branch below is checked independently, so both can run in
    ''' one call.
    ''' </summary>
    Private Sub GdViewer1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GdViewer1.MouseUp
        Try

            If blnmousedown = True Then
                If blnhighlight = True Then
                    If GdViewer1.IsRect Then
                        ' Bitonal images are converted to 24bpp first so the translucent colour in
                        ' clr can be drawn. If conversion fails, highlight mode is turned off and
                        ' the method returns with blnmousedown still True.
                        If oGdPictureImaging.IsBitonal(Main_image_id) Then
                            If oGdPictureImaging.ConvertTo24BppRGB(Main_image_id) <> GdPicture.GdPictureStatus.OK Then
                                blnhighlight = False
                                Exit Sub
                            End If
                        End If
                        ' Fills the shared fields x1, y1, wd and ht1 with the selection in
                        ' document (image) coordinates rather than screen coordinates. That is why
                        ' the drawing lands on the image pixels.
                        GdViewer1.GetRectCoordinatesOnDocument(x1, y1, wd, ht1)

                        oGdPictureImaging.DrawFilledRectangle(Main_image_id, x1, y1, wd, ht1, clr, True)
                        ' Redisplays the modified image, then clears the selection frame so the
                        ' same rectangle is not committed again on the next mouse-up.
                        GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                        GdViewer1.ClearRect()
                        Dim dr As DataRow
                        ' Change rows get sequential keys: PKID is pkChangeid + 1 and the counter
                        ' is then advanced. For example, pkChangeid 4 gives PKID 5 and leaves the
                        ' counter at 5. DSname follows dscounter, so dscounter 3 gives
                        ' "Scannerxml_3.xml".
                        dr = dtChanges.NewRow
                        dr.Item("PKID") = pkChangeid + 1

                        pkChangeid += 1
                        dr.Item("ActionId") = ActionId.Highlight
                        dr.Item("ViewMode") = 1
                        dr.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                        dr.Item("UndoFlag") = 0
                        dr.Item("Current_Pagename") = strCurrentfilename
                        dr.Item("Pageid") = iCurrtentPageID
                        dr.Item("Action Name") = "Highlight"
                        dtChanges.Rows.Add(dr)
                        ShowPageAfterChanges()
                    End If
                ElseIf blnerase = True Then

                    ' In erase mode this handler draws nothing. It only appends an Eraser change
                    ' row and refreshes the page.
                    Dim dr As DataRow
                    dr = dtChanges.NewRow
                    dr.Item("PKID") = pkChangeid + 1

                    pkChangeid += 1
                    dr.Item("ActionId") = ActionId.Eraser
                    dr.Item("ViewMode") = 1
                    dr.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                    dr.Item("UndoFlag") = 0
                    dr.Item("Current_Pagename") = strCurrentfilename
                    dr.Item("Pageid") = iCurrtentPageID
                    dr.Item("Action Name") = "Erase"
                    dtChanges.Rows.Add(dr)

                    ShowPageAfterChanges()
                End If
                ' Cleared only inside the mouse-down branch. A mouse-up without a prior mouse-down
                ' leaves the flag untouched.
                blnmousedown = False
            End If
            ' Selection erase paints the rectangle solid white with antialiasing off, so edges
            ' stay hard. It is logged with the same Eraser action id and "Erase" name as erase
            ' mode.
            If GdViewer1.IsRect = True AndAlso blnselectionerase = True Then

                Dim x11 As Integer
                Dim y11 As Integer
                Dim wd1 As Integer
                Dim ht11 As Integer
                GdViewer1.GetRectCoordinatesOnDocument(x11, y11, wd1, ht11)

                oGdPictureImaging.DrawFilledRectangle(Main_image_id, x11, y11, wd1, ht11, System.Drawing.Color.White, False)
                GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                GdViewer1.ClearRect()
                Dim dr As DataRow
                dr = dtChanges.NewRow
                dr.Item("PKID") = pkChangeid + 1

                pkChangeid += 1
                dr.Item("ActionId") = ActionId.Eraser
                dr.Item("ViewMode") = 1
                dr.Item("DSname") = "Scannerxml_" & dscounter & ".xml"
                dr.Item("UndoFlag") = 0
                dr.Item("Current_Pagename") = strCurrentfilename
                dr.Item("Pageid") = iCurrtentPageID
                dr.Item("Action Name") = "Erase"
                dtChanges.Rows.Add(dr)
                ShowPageAfterChanges()
            End If
        Catch ex As Exception
            ' Every handler in the form follows this pattern: the exception is logged, and a
            ' message box appears only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub tbClrHigh_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbClrHigh.EditValueChanged
        Try
            Dim clr1 As System.Drawing.Color

            clr1 = CType(tbClrHigh.EditValue, System.Drawing.Color)
            ' The picked colour is kept with alpha 100 out of 255, so the highlight is
            ' translucent. For example, picking red yields ARGB (100, 255, 0, 0). If EditValue is
            ' not a Color, CType throws, and clr keeps its previous value.
            clr = System.Drawing.Color.FromArgb(100, clr1.R, clr1.G, clr1.B)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnStamp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnStamp.ItemClick
        Try
            ' On a bitonal image the user must confirm first. Answering No leaves all mode flags
            ' and the mouse mode unchanged. Stamp mode clears highlight but leaves blnerase as it
            ' was.
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                If XtraMessageBox.Show("Stamping  " & Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Sub
            End If
            blnstamp = True
            blnhighlight = False
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseScrollImageDrag
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnHighlight_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnHighlight.ItemClick
        Try
            ' Highlight mode clears the stamp and erase flags. MouseUp tests blnhighlight before
            ' blnerase, so an erase left on would otherwise never be reached anyway. The crop bar
            ' is hidden as well.
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                If XtraMessageBox.Show("Highlighting " & Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Sub
            End If
            blnhighlight = True
            blnstamp = False
            blnerase = False
            BarCrop.Visible = False
            GdViewer1.MouseMode = GdPicture.ViewerMouseMode.MouseScrollImageDrag
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This and the next three DockPanel1 handlers all hide grpAdvancedOptions when the panel
    ''' closes, starts closing, resizes or changes visibility.
    ''' </summary>
    Private Sub DockPanel1_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles DockPanel1.ClosedPanel
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DockPanel1_ClosingPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs) Handles DockPanel1.ClosingPanel
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DockPanel1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockPanel1.Resize
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DockPanel1_VisibilityChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.VisibilityChangedEventArgs) Handles DockPanel1.VisibilityChanged
        Try
            grpAdvancedOptions.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub DockManager1_ActivePanelChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.ActivePanelChangedEventArgs) Handles DockManager1.ActivePanelChanged
        Try
            ' When panels change, the group is hidden only if DockPanel1 is auto-hidden and the
            ' group itself does not have focus.
            If DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide AndAlso grpAdvancedOptions.Focused = False Then
                grpAdvancedOptions.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both format combos, and sender selects the branch. Index above 2 sets
    ''' blndonescanning. Any index other than 2 unchecks the shared chkOCR. Index 0 forces scan mode
    ''' 0 and locks it. Any other index enables scan mode only when the scanner UI checkbox is off;
    ''' otherwise enablement is left as it was.
    ''' </summary>
    Private Sub cmbFileFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBatFileFormat.SelectedIndexChanged, cmbFileFormat.SelectedIndexChanged
        Try
            If sender Is cmbFileFormat Then
                If blnApndFlg = False Then
                    If cmbFileFormat.SelectedIndex > 2 Then
                        blndonescanning = True
                    Else
                        blndonescanning = False
                    End If
                    If cmbFileFormat.SelectedIndex <> 2 Then
                        chkOCR.Checked = False
                    End If
                    If cmbFileFormat.SelectedIndex = 0 Then
                        cmbScanMode.SelectedIndex = 0
                        cmbScanMode.Enabled = False
                    ElseIf chkScanUI.Checked = False Then
                        cmbScanMode.Enabled = True
                    End If
                Else
                    ' In append mode, blndonescanning and OCR are not touched and the rule depends
                    ' on strsaveto's extension. tif/tiff follows the normal index-0 rule, pdf
                    ' enables scan mode whatever the index (unless the UI box is checked), and any
                    ' other extension changes nothing.
                    If strsaveto.ToLower.EndsWith("tiff") OrElse strsaveto.ToLower.EndsWith("tif") Then

                        If cmbFileFormat.SelectedIndex = 0 Then
                            cmbScanMode.SelectedIndex = 0
                            cmbScanMode.Enabled = False
                        ElseIf chkScanUI.Checked = False Then
                            cmbScanMode.Enabled = True
                        End If
                    ElseIf strsaveto.ToLower.EndsWith("pdf") Then

                        If chkScanUI.Checked = False Then
                            cmbScanMode.Enabled = True
                        End If
                    End If
                End If
            Else
                ' The batch combo applies the same index rules to the batch scan-mode controls,
                ' but unchecks the same chkOCR used by the single-scan combo.
                If cmbBatFileFormat.SelectedIndex > 2 Then
                    blndonescanning = True
                Else
                    blndonescanning = False
                End If
                If cmbBatFileFormat.SelectedIndex <> 2 Then
                    chkOCR.Checked = False
                End If

                If cmbBatFileFormat.SelectedIndex = 0 Then
                    cmbBatscanmode.SelectedIndex = 0
                    cmbBatscanmode.Enabled = False
                ElseIf chkBatUI.Checked = False Then
                    cmbBatscanmode.Enabled = True
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub chkblnkpg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSkpBlnkPg.CheckedChanged
        Try
            ' The blank-page threshold spinner is editable only while skip-blank-pages is checked.
            If chkSkpBlnkPg.Checked = True Then
                spnBlnkPg.Enabled = True

            Else
                spnBlnkPg.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' After confirmation, discards the scanned images and clears both dataset tables and
            ' the local Master/Child tables. It then resets page and document counters and
            ' restores the scan-ready UI. In append mode the checkout is undone and the form
            ' closes; otherwise the form stays open for a new scan.
            If DevExpress.XtraEditors.XtraMessageBox.Show(Message("A277"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                DisposeImgs()
                dsscan.Tables("Child").Rows.Clear()
                dsscan.Tables("Master").Rows.Clear()

                dtChild.Rows.Clear()
                dtMaster.Rows.Clear()

                ipagecnt = 0
                iDocucnt = 0
                blnscanProf = False
                ireverse = 0
                btnScan.Text = "&Scan"
                blnscanstart = False
                btnClose.Text = "&Close"
                btnFileDocs.Enabled = False
                tbtnThumbnail.Checked = True
                blndonescanning = False
                Enable_DisableAll(1)
                enable_disable_Ribbon(1)
                dvScan.SetReadOnly = False
                DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                DockPanel2.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                If blnApndFlg = True Then
                    clsFile.UndoCheckOut()
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' The button caption selects the behaviour. With "&Close", the form is closed and
            ' cleanup continues within this same call. That cleanup releases images and tables,
            ' undoes the append checkout, closes the TWAIN source and manager, stops TWAIN
            ' logging, and deletes both working folders with their contents.
            If btnClose.Text = "&Close" Then
                Me.Close()
                DisposeImgs()
                dsscan.Tables("Child").Rows.Clear()
                dsscan.Tables("Master").Rows.Clear()

                If blnApndFlg = True Then
                    clsFile.UndoCheckOut()
                End If
                oGdPictureImaging.TwainCloseSource()
                oGdPictureImaging.TwainCloseSourceManager(Me.Handle)
                oGdPictureImaging.TwainLogStop()
                If Directory.Exists(strAdrFoldername) Then
                    Directory.Delete(strAdrFoldername, True)
                End If
                If Directory.Exists(strScanFolderName) Then
                    Directory.Delete(strScanFolderName, True)
                End If

            Else
                ' Any other caption acts like Cancel after confirmation, but also re-enables
                ' btnScan and disables btnSimImport. It leaves dvScan and the dock panels alone.
                ' In append mode the form is closed before UndoCheckOut, the reverse of
                ' btnCancel's order.
                If XtraMessageBox.Show(Message("A277"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                    DisposeImgs()
                    dsscan.Tables("Child").Rows.Clear()
                    dsscan.Tables("Master").Rows.Clear()
                    dtChild.Rows.Clear()
                    dtMaster.Rows.Clear()
                    Enable_DisableAll(1)
                    ipagecnt = 0
                    iDocucnt = 0
                    ireverse = 0
                    blnscanProf = False
                    btnScan.Text = "&Scan"
                    btnClose.Text = "&Close"
                    blndonescanning = False
                    btnFileDocs.Enabled = False
                    btnScan.Enabled = True
                    btnSimImport.Enabled = False
                    tbtnThumbnail.Checked = True
                    enable_disable_Ribbon(1)
                    tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                    If blnApndFlg = True Then
                        Me.Close()
                        clsFile.UndoCheckOut()
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Focuses the trvBatLocation node whose "Path" field equals Strnode. An empty string returns
    ''' before blntrvfilling is set. Otherwise the flag is True for the whole call and reset in
    ''' Finally, even after an error.
    ''' </summary>
    Private Sub setTreeFocusNode(ByVal Strnode As String)
        Try
            If Strnode = "" Then Return
            blntrvfilling = True
            Dim dr As String
            Dim lastnode As DevExpress.XtraTreeList.Nodes.TreeListNode = trvBatLocation.FocusedNode
            ' A backslash path is walked by cumulative prefixes. For example, "A\B\C" is looked up
            ' as "A", then "A\B", then "A\B\C". Each prefix found is focused and remembered in
            ' lastnode, so focus steps down through the ancestors.
            If Strnode.Contains("\") Then
                Dim arr As String() = Strnode.Split("\")

                For i As Integer = 0 To arr.Count - 1
                    If i = 0 Then
                        dr = arr(i)
                    Else
                        dr = dr & "\" & arr(i).ToString
                    End If


                    Dim fnode As DevExpress.XtraTreeList.Nodes.TreeListNode = trvBatLocation.FindNodeByFieldValue("Path", dr)
                    ' For a prefix with no node, the tree moves to the next node. On the final
                    ' segment, if focus is not on the full path, the lookup is retried. Failing
                    ' that, focus falls back to the deepest ancestor found, or to the node focused
                    ' on entry.
                    If fnode Is Nothing Then
                        trvBatLocation.MoveNext()
                        If i = arr.Count - 1 Then
                            If trvBatLocation.FocusedNode Is Nothing OrElse trvBatLocation.FocusedNode.Item("Path") <> dr Then
                                Dim cnode As DevExpress.XtraTreeList.Nodes.TreeListNode = trvBatLocation.FindNodeByFieldValue("Path", dr)
                                If cnode Is Nothing Then cnode = lastnode
                                trvBatLocation.FocusedNode = cnode
                            End If

                        End If

                    Else
                        trvBatLocation.FocusedNode = fnode
                        lastnode = fnode
                    End If


                Next
            Else
                ' A path without a backslash is a single lookup, and the result (possibly Nothing)
                ' becomes the focused node directly.
                trvBatLocation.FocusedNode = trvBatLocation.FindNodeByFieldValue("Path", Strnode)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            blntrvfilling = False
        End Try
    End Sub
    Private Sub DockPanel2_VisibilityChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.VisibilityChangedEventArgs) Handles DockPanel2.VisibilityChanged
        Try
            ' Each time DockPanel2 becomes visible, the tree is re-synchronised to the current
            ' strfolderid. Other visibility states do nothing.
            If e.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                setTreeFocusNode(strfolderid)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
End Class
End Namespace
