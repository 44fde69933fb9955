' Manages the scanner form's settings, its undo history and its document properties. Editing a
' scan setting opens a settings dialog over the shared dsScan_Setting table and then applies the
' saved row to the batch side, the simple side or both. Undo picks from a lookup, a grid lookup or
' a grid all set ilkpUnDo and then call Undo_LKP. Undo_LKP walks dtChanges from newest to oldest,
' marks rows as undone, restores a page's image file or a saved dataset snapshot, and rebuilds
' that page's thumbnail in dsscan. Main_image_id, iCurrtentPageID and strCurrentfilename are
' shared state that must point at the current page when the viewer is refreshed.
Imports MelraNexApp
Imports GalbeRio


Imports GdPicture
Imports scan = GdPicture
Imports System.Runtime.InteropServices
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.Utils.Win
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars


Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "   DOCUMENT SCANNING"

    ''' <summary>
    ''' Handles the batch link, the simple link and the toolbar button. Only the batch link reads
    ''' the batch lookup; the other two senders read the simple lookup. The dialog result is
    ''' ignored. A scanid of "-1" from the dialog means restore the lookups and stop. Any other
    ''' value selects the id on both lookups and applies the saved row. The toolbar sender matches
    ''' neither apply branch, so for it the lookups change but SetScannerSettings is not called.
    ''' </summary>
    Private Sub hypAddEditScanSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hypAddEditScanSetting.Click _
, hypsimAddEditScanSetting.Click, tbtnScanSettings.ItemClick
        Dim new_id As String
        Dim _DefautVals As DataRow
        Dim iNewaddedval As DataRow
        Try
            If sender Is hypAddEditScanSetting Then
                new_id = lkpBatScanSettings.EditValue
            Else
                new_id = lkpSimScanSettings.EditValue

            End If

            ' Takes the row selected before the dialog opens, so its key (column 0) can be put
            ' back into the lookup if the dialog returns "-1".
            _DefautVals = dsScan_Setting.Tables(0).Rows.Find(new_id)
            objNewScanSettings = New frmScanSettings(new_id, dsScan_Setting.Tables(0), dtADR)
            If objNewScanSettings.ShowDialog = Windows.Forms.DialogResult.OK Then
            End If
            ' Commits whatever the dialog wrote into the shared settings table, so the Find calls
            ' below see the saved values.
            dsScan_Setting.Tables(0).AcceptChanges()
            If objNewScanSettings.scanid = "-1" Then
                If _DefautVals IsNot Nothing Then
                    If sender Is hypAddEditScanSetting Then
                        lkpBatScanSettings.EditValue = _DefautVals(0)
                    ElseIf sender Is hypsimAddEditScanSetting Then
                        lkpSimScanSettings.EditValue = _DefautVals(0)

                    End If


                End If

                Exit Sub
            Else
                ' With no setting selected beforehand (adding a new one), the id the dialog
                ' created becomes the one to select and apply.
                If new_id Is Nothing And objNewScanSettings.scanid IsNot Nothing Then new_id = objNewScanSettings.scanid
                lkpBatScanSettings.EditValue = new_id
                lkpSimScanSettings.EditValue = new_id


                iNewaddedval = dsScan_Setting.Tables(0).Rows.Find(new_id)
                If iNewaddedval IsNot Nothing Then
                    If sender Is hypAddEditScanSetting Then
                        ' The clicked side is always updated. The other side is updated too when
                        ' both lookups hold the same setting, so the two panels stay in step.
                        Call SetScannerSettings("Batch", iNewaddedval)
                        If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                            Call SetScannerSettings("Simple", iNewaddedval)
                        End If
                    ElseIf sender Is hypsimAddEditScanSetting Then
                        Call SetScannerSettings("Simple", iNewaddedval)
                        If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then
                            Call SetScannerSettings("Batch", iNewaddedval)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on every path, including the early Exit Sub, so the dialog is disposed after
            ' each use.
            objNewScanSettings.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Both mode combos drive the same three spin editors. Index 0 enables only the threshold, and
    ''' any other mode enables brightness and contrast instead.
    ''' </summary>
    Private Sub cmbBatscanmode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBatscanmode.SelectedIndexChanged _
    , cmbScanMode.SelectedIndexChanged
        Try
            Dim cmb As ComboBoxEdit
            cmb = CType(sender, ComboBoxEdit)
            If cmb.SelectedIndex = 0 Then
                spnThres.Enabled = True
                spnBrig.Enabled = False
                spnContrast.Enabled = False
            Else
                spnThres.Enabled = False
                spnBrig.Enabled = True
                spnContrast.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Checking a UI box disables the paper size, mode and quality combos of that panel; unchecking
    ''' enables them again. Each sender only touches its own panel's controls.
    ''' </summary>
    Private Sub chkBatUI_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBatUI.CheckedChanged _
 , chkScanUI.CheckedChanged
        Try
            If sender Is chkBatUI Then
                If chkBatUI.Checked Then

                    cmbBatPaperSize.Enabled = False
                    cmbBatscanmode.Enabled = False
                    cmbBatQuality.Enabled = False

                Else
                    cmbBatPaperSize.Enabled = True
                    cmbBatscanmode.Enabled = True
                    cmbBatQuality.Enabled = True
                End If
            ElseIf sender Is chkScanUI Then
                If chkScanUI.Checked Then
                    cmbPaperSize.Enabled = False
                    cmbScanMode.Enabled = False
                    cmbQuality.Enabled = False
                Else
                    cmbPaperSize.Enabled = True
                    cmbScanMode.Enabled = True
                    cmbQuality.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' With i = 0, disables the import buttons only when the Child table is empty. With any other
    ''' i, enables them only when Child has rows. rdgScanner index 0 selects the simple import
    ''' button; any other index selects the three batch buttons.
    ''' </summary>
    Private Sub enable_Disable_Import(ByVal i As Integer)
        Try
            ' AcceptChanges removes rows marked Deleted, which otherwise still count in
            ' Rows.Count, so the emptiness test reflects the real page list.
            Me.dsscan.Tables.Item("Child").AcceptChanges()
            If i = 0 Then
                If Me.dsscan.Tables.Item("Child").Rows.Count = 0 Then
                    If Me.rdgScanner.SelectedIndex = 0 Then
                        Me.btnSimImport.Enabled = False
                    Else
                        Me.btnBatImport.Enabled = False
                        Me.btnBatImportSel.Enabled = False
                        Me.btnFileDocs.Enabled = False
                    End If
                    Exit Sub
                End If
            Else

                If Me.dsscan.Tables.Item("Child").Rows.Count > 0 Then
                    If Me.rdgScanner.SelectedIndex = 0 Then
                        Me.btnSimImport.Enabled = True
                    Else
                        Me.btnBatImport.Enabled = True
                        Me.btnBatImportSel.Enabled = True
                        Me.btnFileDocs.Enabled = True
                    End If

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try


    End Sub
#Region "UNDO"

    ''' <summary>
    ''' Stores the picked PKID, runs the undo for any value other than -1, then resets the editor to
    ''' -1. The reset raises this event again with -1, which the guard skips, and it lets the same
    ''' entry be picked again later.
    ''' </summary>
    Private Sub repLkupUndo_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles repLkupUndo.EditValueChanged
        Try
            Dim _lkp As LookUpEdit
            _lkp = CType(sender, LookUpEdit)
            ilkpUnDo = _lkp.EditValue
            If ilkpUnDo <> -1 Then
                Call Undo_LKP()
            End If
            _lkp.EditValue = -1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Undoes every not-yet-undone change whose PKID is at or above ilkpUnDo, starting from the
    ''' last row of dtChanges. Column 4 is the undone flag (1 means undone) and column 2 selects the
    ''' kind of change. For example, with rows holding PKIDs 3, 4 and 5 and a target of 4, rows 5
    ''' and 4 are undone, and the loop stops on reaching PKID 3.
    ''' </summary>
    Private Sub Undo_LKP()
        Try
            Dim index As Integer
            Dim trow As DataRow
            Dim rowcntr As Integer
            Dim iPKID As Integer
            Dim index1 As Integer

            blnundoaction = True

            ' Walks backward, newest change first, so later changes are reverted before the ones
            ' they depend on.
            For rowcntr = dtChanges.Rows.Count - 1 To 0 Step -1

                trow = dtChanges.Rows(rowcntr)
                ' Stops at the first row below the target, so the rows must be stored in ascending
                ' PKID order for everything newer than the target to be reached.
                If trow.Item("PKID") >= ilkpUnDo Then
                    If trow.Item(4) = 0 Then
                        ' Kind 1 is a page-level change. Unless it is a page delete, it is
                        ' reverted by pointing the page back at its saved file (column 5) and
                        ' reloading that file.
                        If trow.Item(2) = 1 Then
                            index = rowcntr
                            iundocntr -= 1
                            trow.Item(4) = 1
                            iPKID = trow("PKID")
                            ' If column 6 is DBNull, iCurrtentPageID keeps the page id from an
                            ' earlier step.
                            If trow.Item(6) IsNot DBNull.Value Then
                                iCurrtentPageID = trow.Item(6)
                            End If
                            strCurrentfilename = trow.Item(5).ToString
                            ' Commits the undone flag at once, so the inner snapshot search below
                            ' sees this row as already undone.
                            dtChanges.AcceptChanges()
                            If Not trow.Item("ActionID") = ActionId.DeletePage Then

                                Dim ExtraFRow As DataRow
                                ExtraFRow = Me.dsscan.Tables(1).Rows.Find(iCurrtentPageID)
                                ExtraFRow.Item("FileName") = strCurrentfilename
                                ' Frees the image currently shown before loading another into
                                ' Main_image_id, so only one main image handle is held at a time.
                                If Main_image_id <> 0 Then
                                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                                End If
                                If strCurrentfilename <> "" Then
                                    Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                    If Main_image_id <> 0 Then
                                        GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                                        Dim img_id As Integer
                                        ' Renders a picwd × picht thumbnail with a transparent
                                        ' background. Its PNG bytes replace the page's "img" cell,
                                        ' so the thumbnail list shows the restored content.
                                        img_id = oGdPictureImaging.CreateThumbnailHQ(Main_image_id, picwd, picht, Color.Transparent)
                                        If img_id <> 0 Then
                                            Dim bmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(img_id)
                                            Dim ms As New System.IO.MemoryStream
                                            bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                                            ExtraFRow.Item("img") = ms.GetBuffer
                                            ms.Close()
                                            ms.Dispose()
                                            bmp.Dispose()
                                            oGdPictureImaging.ReleaseGdPictureImage(img_id)
                                        End If
                                    End If
                                End If
                                Me.dsscan.Tables(1).AcceptChanges()
                                ' Moves the viewer focus to the restored page's document and page.
                                dvScan.SetPageFocus(ExtraFRow.Item("DocId"), ExtraFRow.Item("PageId"))

                            Else
                                ' A deleted page cannot be brought back from its file alone, so
                                ' the dataset is reloaded from the snapshot saved before the
                                ' delete.
                                Dim strSelectedFile As String = Nothing
                                ' The first change has no earlier snapshot, so the initial file is
                                ' used and nothing remains to undo.
                                If rowcntr = 0 Then
                                    strSelectedFile = "Scannerxml_0.xml"
                                    tbtnUndo.Enabled = False
                                Else
                                    ' Searches older, not-yet-undone rows. Rows with the same PKID
                                    ' belong to this action, so they are marked undone too. The
                                    ' first row with a different PKID supplies the snapshot file
                                    ' name from DSname.
                                    For index1 = rowcntr - 1 To 0 Step -1
                                        If dtChanges.Rows(index1).Item(4) = 0 Then
                                            If dtChanges.Rows(index1).Item("PKID") = iPKID Then
                                                dtChanges.Rows(index1).Item(4) = 1
                                                ' When the same-PKID rows reach the very first
                                                ' entry, no earlier action exists, so the initial
                                                ' snapshot is chosen.
                                                If index1 = 0 Then
                                                    strSelectedFile = "Scannerxml_0.xml"
                                                End If
                                            Else
                                                strSelectedFile = dtChanges.Rows(index1).Item("DSname")
                                                Exit For

                                            End If

                                        End If

                                    Next
                                    ' In VB, a Nothing string compares equal to "", so this also
                                    ' catches the case where no older action was found. The
                                    ' initial snapshot is then used and undo is disabled.
                                    If strSelectedFile = "" Then
                                        strSelectedFile = "Scannerxml_0.xml"
                                        tbtnUndo.Enabled = False


                                    End If

                                End If
                                dtChanges.AcceptChanges()
                                ' The snapshot is loaded before the page row is looked up, so the
                                ' Find below searches the restored tables.
                                deserialisedataset(strSelectedFile)
                                Dim ExtraFRow As DataRow
                                ExtraFRow = Me.dsscan.Tables(1).Rows.Find(iCurrtentPageID)
                                ExtraFRow.Item("FileName") = strCurrentfilename
                                If Main_image_id <> 0 Then
                                    oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                                End If
                                If strCurrentfilename <> "" Then
                                    Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                                    If Main_image_id <> 0 Then
                                        GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                                        Dim img_id As Integer
                                        img_id = oGdPictureImaging.CreateThumbnailHQ(Main_image_id, picwd, picht, Color.Transparent)
                                        If img_id <> 0 Then
                                            Dim bmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(img_id)
                                            Dim ms As New System.IO.MemoryStream
                                            bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                                            ExtraFRow.Item("img") = ms.GetBuffer
                                            ms.Close()
                                            ms.Dispose()
                                            bmp.Dispose()
                                            oGdPictureImaging.ReleaseGdPictureImage(img_id)
                                        End If
                                    End If
                                End If
                                Me.dsscan.Tables(1).AcceptChanges()
                                dvScan.SetPageFocus(ExtraFRow.Item("DocId"), ExtraFRow.Item("PageId"))
                            End If


                            ' A page-level undo ends in page view, so the restored page is shown
                            ' full size.
                            tbtnPageView.Checked = True
                            tbtnThumbnail.Checked = False

                        ElseIf trow.Item(2) = 0 Then
                            tbtnPageView.Checked = False
                            index = rowcntr

                            tbtnThumbnail.Checked = True
                            trow.Item(4) = 1
                            iPKID = trow("PKID")
                            If trow.Item(6) IsNot DBNull.Value Then
                                iCurrtentPageID = trow.Item(6)
                            End If
                            strCurrentfilename = trow.Item(5).ToString
                            Dim strSelectedFile As String = Nothing
                            If rowcntr = 0 Then
                                strSelectedFile = "Scannerxml_0.xml"
                                tbtnUndo.Enabled = False
                            Else
                                For index1 = rowcntr - 1 To 0 Step -1
                                    If dtChanges.Rows(index1).Item(4) = 0 Then
                                        If dtChanges.Rows(index1).Item("PKID") = iPKID Then
                                            dtChanges.Rows(index1).Item(4) = 1
                                            If index1 = 0 Then
                                                strSelectedFile = "Scannerxml_0.xml"
                                            End If
                                        Else
                                            strSelectedFile = dtChanges.Rows(index1).Item("DSname")
                                            Exit For

                                        End If

                                    End If

                                Next
                                If strSelectedFile = "" Then
                                    strSelectedFile = "Scannerxml_0.xml"
                                    tbtnUndo.Enabled = False


                                End If

                            End If

                            dtChanges.AcceptChanges()

                            ' Newer rows passed on the way to the target are only marked undone.
                            ' The snapshot is loaded once, when the target row itself is reached,
                            ' so only the state before the chosen action is restored.
                            If trow.Item("PKID") = ilkpUnDo Then
                                deserialisedataset(strSelectedFile)
                            End If


                        End If


                    End If

                Else
                    Exit For
                End If


            Next
            ' index stays 0 when the last handled row was at position 0, and also when no row was
            ' undone at all. In both cases the undo button is disabled.
            If index = 0 Then
                tbtnUndo.Enabled = False
            End If
            ' Re-enables the import buttons when pages remain after the restore.
            Call enable_Disable_Import(1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Binds dtChanges' default view to the lookup, the grid lookup and the grid, keeping only rows
    ''' not yet undone, with the newest first. In each view every column except "Action Name" is
    ''' hidden, and PKID is the value returned to the undo handlers.
    ''' </summary>
    Private Sub Update_Dataview_LkpUNDO()
        Try
            chng_dataview = dtChanges.DefaultView
            ' The filter compares UndoFlag with the string '0', matching the 0 and 1 values that
            ' Undo_LKP writes to column 4.
            chng_dataview.RowFilter = "UndoFlag='0'"
            chng_dataview.Sort = "PKID DESC"
            repLkupUndo.DataSource = chng_dataview


            repLkupUndo.Properties.DisplayMember = "Action Name"
            repLkupUndo.Properties.ValueMember = "PKID"

            Dim _lkpcolinfo As LookUpColumnInfoCollection = repLkupUndo.Properties.Columns
            Dim col As LookUpColumnInfo
            col = New LookUpColumnInfo("Action Name", 0)
            _lkpcolinfo.Add(col)

            RepoGridLookUp_Undo.DataSource = chng_dataview
            Dim colchng As DataColumn
            For Each colchng In chng_dataview.Table.Columns
                If colchng.ColumnName <> "Action Name" Then
                    RepositoryItemGridLookUpEdit1View.Columns(colchng.ColumnName).Visible = False
                End If
            Next
            gdUndo.DataSource = chng_dataview
            Dim colchng1 As DataColumn
            For Each colchng1 In chng_dataview.Table.Columns
                If colchng1.ColumnName <> "Action Name" Then
                    gvUndo.Columns(colchng1.ColumnName).Visible = False
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Text typed into the lookup that matches no entry is reset to -1, so no undo is triggered by
    ''' it.
    ''' </summary>
    Private Sub repLkupUndo_ProcessNewValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles repLkupUndo.ProcessNewValue
        Try
            Dim _lkp As LookUpEdit
            _lkp = CType(sender, LookUpEdit)
            _lkp.EditValue = -1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Selects every row from the top down to the focused one. With the list sorted newest first,
    ''' these are all the actions that undoing the focused one will revert.
    ''' </summary>
    Private Sub RepositoryItemGridLookUpEdit1View_FocusedRowChanged(ByVal sender As System.Object, ByVal e As FocusedRowChangedEventArgs) Handles RepositoryItemGridLookUpEdit1View.FocusedRowChanged
        Dim _gv As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            _gv.ClearSelection()
            _gv.SelectRows(0, e.FocusedRowHandle)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Empty on purpose: the grid lookup's undo runs in QueryCloseUp, not on value change.
    ''' </summary>
    Private Sub RepoGridLookUp_Undo_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepoGridLookUp_Undo.EditValueChanged
        Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Records the clicked action's PKID, or -1 when no data row is focused. It then sends F4,
    ''' which closes the popup and raises QueryCloseUp, where the undo runs.
    ''' </summary>
    Private Sub RepositoryItemGridLookUpEdit1View_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RepositoryItemGridLookUpEdit1View.MouseUp
        Dim _gv As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            _gv.ClearSelection()
            _gv.SelectRows(0, _gv.FocusedRowHandle)
            If _gv.FocusedRowHandle >= 0 Then
                ilkpUnDo = _gv.GetRowCellValue(_gv.FocusedRowHandle, "PKID")
            Else
                ilkpUnDo = -1
            End If
            SendKeys.Send("{F4}")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the undo once for the recorded PKID, then resets it to -1 so a later close of the popup
    ''' does not undo again.
    ''' </summary>
    Private Sub RepoGridLookUp_Undo_QueryCloseUp(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RepoGridLookUp_Undo.QueryCloseUp
        Try
            If ilkpUnDo <> -1 Then
                Call Undo_LKP()
                ilkpUnDo = -1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' A click on a data row in the undo grid undoes at once, back to and including that action.
    ''' </summary>
    Private Sub gvUndo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvUndo.MouseUp
        Try
            If gvUndo.FocusedRowHandle >= 0 Then
                ilkpUnDo = gvUndo.GetRowCellValue(gvUndo.FocusedRowHandle, "PKID")
                If ilkpUnDo <> -1 Then
                    Call Undo_LKP()
                    ilkpUnDo = -1
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Highlights rows from the top down to the row under the pointer, previewing which actions a
    ''' click would undo.
    ''' </summary>
    Private Sub gvUndo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvUndo.MouseMove
        Try
            Dim hitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvUndo.CalcHitInfo(e.X, e.Y)
            If hitInfo.InRow Then
                gvUndo.ClearSelection()
                gvUndo.SelectRows(0, hitInfo.RowHandle)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub


#End Region
    ''' <summary>
    ''' Returns the 1-based position of the document in the Master table. For example, a DocId found
    ''' at row index 1 gives 2. When the DocId is absent from 3 rows, the loop ends with the counter
    ''' at 3 and 4 is returned. On an exception, nothing is returned, so the function yields 0.
    ''' </summary>
    Private Function CurrentDocIndx(ByVal idocid As Integer) As Integer
        Try

            Dim currentindx As Integer = 0

            For currentindx = 0 To dsscan.Tables("Master").Rows.Count - 1
                If dsscan.Tables("Master").Rows(currentindx).Item("DocId") = idocid Then
                    Exit For
                End If
            Next
            Return currentindx + 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Skipped while blnupdating is set or when blnscanProf is off. Otherwise the current name,
    ''' location, section and description fields are written into the profile of the first selected
    ''' document, using the simple or batch profile grid as rdgScanner selects.
    ''' </summary>
    Private Sub ProfProfSim_PropValChanged(ByVal irow As Integer, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Object) Handles profpropbat.PropValChanged, PropProfSim.PropValChanged

        'In both proftype and profsectionsims propvalchanged. Both proprs behaves exactly same.
        'Doing operations for both viz. scanner header viz. DocName, Desc etc. and Doc header viz. FileName, DocDesc etc.
        Dim _selectedDocArr As New ArrayList

        Try
            If blnupdating Then Exit Sub
            If blnscanProf Then
                _selectedDocArr = dvScan.GetSelectedDocInfo
                If _selectedDocArr.Count > 0 Then
                    Dim _userSelectedIDRow As DataRow = CType(_selectedDocArr(0), DataRow)
                    If rdgScanner.SelectedIndex = 0 Then
                        PropProfSim.setFiledetailsprofiledata(_userSelectedIDRow.Item("DocId"), txtSimFlNm.Text, strfolderid, lkpSimSection.EditValue, txtSimDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                    Else
                        Dim sLocation As String
                        ' The tree node whose Path is "DV" stands for the default folder, so
                        ' strfolderid is used in place of that path.
                        If trvBatLocation.FocusedNode.Item("Path") = "DV" Then
                            sLocation = strfolderid

                        Else
                            sLocation = trvBatLocation.FocusedNode.Item("Path")
                        End If
                        profpropbat.setFiledetailsprofiledata(_userSelectedIDRow.Item("DocId"), txtBatName.Text, sLocation, lkpBatSection.EditValue, txtBatDesc.EditValue, "", ProfileProperties.OCRProf.NotdoOCRImport)
                    End If

                End If


            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Relabels the apply button so it says whether the action targets only the selected files
    ''' (more than one selected) or all files.
    ''' </summary>
    Private Sub dvScan_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dvScan.MouseUp
        Try

            If dvScan.GetSelectedDocInfo.Count > 1 Then
                btnApplyToAll.Text = "Apply to Selected Files"
            Else
                btnApplyToAll.Text = "Apply to All Files"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Moves to the next document, passing True to NextDoc.
    ''' </summary>
    Private Sub tbtnNextDoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextDoc.ItemClick
        NextDoc(True)
    End Sub

#End Region


End Class
End Namespace
