' Builds a paged thumbnail view over the rows of the main form's active grid and lets the user
' resize the tiles. ThumbnailViewCreate uses the focused explorer node, the selected tab and the
' saved TH0000 folder setting to decide whether thumbnail mode applies. It then docks pnlThControl
' into the tab, works out 50-row pages and calls DrawThumbnail. DrawThumbnail turns each grid row
' on the current page into a UCth tile inside pnlWindow, wrapping tiles by panel width. The
' trackbar and the plus and minus buttons change TrackTh, then call ChangeSizeDB before
' ImageSizeChange; shared fields such as Currpage, CurrentRow, intScrollFactor, blnthumbnail and
' blnRedrawTh carry state between these steps.
Imports System.IO
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace DranoLia
Partial Public Class clsGrid

#Region "Thumbnail View"


   ''' <summary>
   ''' This sub for generate the Thumbnail View
   ''' </summary>
   ''' <remarks></remarks>
   Public Sub ThumbnailViewCreate()
      Dim blnquery As Boolean
      Dim lngId As Integer = 5
      Dim dsgrid As New DataSet
      Dim strTabform As String
      Try
         ' blnRedrawTh stays True only while this method runs; every early exit sets it back to
         ' False, and the Finally block clears it again even after an Exit Sub or an exception.
         blnRedrawTh = True
         ' Under an LC root no folder setting is read: the view is built only when the tab's first
         ' control has no Tag. Otherwise the toolbar button and menu are put back to offer
         ' "Thumbnails".
         If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
            If objMain.tcMain.SelectedTabPage.Controls(0).Tag Is Nothing Then
               blnquery = True
            Else
               objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
               objMain.tbtnthumbnails.Caption = "Thumbnails"
               objMain.tbtnthumbnails.Hint = "Thumbnail View"
               objMain.mnuThumbnails.Caption = "Thumbnails"
               blnquery = False
            End If
         Else
            ' Ordinary folder tabs look up the saved TH0000 setting, while the "<Search>" tab is
            ' handled by the Else branch further down.
            If objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
               ' Folder size wise thumbnail settings
               If (objMain.trvExplorer.FocusedNode.Tag.Substring(0, 2)) = "DV" Then
                  strTabform = "DV"
               ElseIf (objMain.trvExplorer.FocusedNode.Tag.substring(0, 2)) = "DR" Then
                  strTabform = objMain.trvExplorer.FocusedNode(1)
               ElseIf objMain.trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then
                  strTabform = objMain.trvExplorer.FocusedNode.Tag
               End If
               ' The DV key reads the user's default row, where folderid is null; any other key
               ' reads the row for that folder. Single quotes are doubled so the values stay
               ' inside the SQL string literals.
               If strTabform = "DV" Then
                  dsgrid = objDB.cmdDataset("select propertyid,orderid from foldersetting where folderid is null and USERID='" + Replace(strUserId, "'", "''") + "' and propertyid='TH0000'")
               Else
                  dsgrid = objDB.cmdDataset("select propertyid,orderid from foldersetting where folderid='" + Replace(strTabform, "'", "''") + "'" + "and USERID='" + Replace(strUserId, "'", "''") + "' and propertyid='TH0000'")
               End If
               Dim intCount As Integer
               For intCount = 0 To (dsgrid.Tables(0).Rows.Count - 1)
                  ' Each returned row is handled in turn. A row with a different property id
                  ' restores the "Thumbnails" button and leaves, and an orderid of 200 or more
                  ' leaves with thumbnail mode off.
                  If dsgrid.Tables(0).Rows(intCount).Item(0) <> "TH0000" Then
                     blnthumbnail = False
                     objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                     objMain.tbtnthumbnails.Caption = "Thumbnails"
                     objMain.tbtnthumbnails.Hint = "Thumbnail View"
                     objMain.mnuThumbnails.Caption = "Thumbnails"
                     objMain.mnuImagePreview.Enabled = True
                     If objMain.mnuImagePreview.Checked Then
                        objMain.pnlPicture.Visible = True
                     End If
                     blnRedrawTh = False
                     Exit Sub
                  ElseIf dsgrid.Tables(0).Rows(intCount).Item(1) >= 200 Then
                     blnthumbnail = False
                     objMain.mnuImagePreview.Enabled = True
                     If objMain.mnuImagePreview.Checked Then
                        objMain.pnlPicture.Visible = True
                     End If
                     blnRedrawTh = False
                     Exit Sub
                  Else
                     blnquery = True
                     intScrollFactor = CInt(dsgrid.Tables(0).Rows(intCount).Item(1))
                     TrackTh.Value = CInt(dsgrid.Tables(0).Rows(intCount).Item(1))
                  End If
               Next

               ' With no saved setting at all, thumbnail mode is turned off and the image preview
               ' panel is restored. This exit happens before the wait dialog opens, so there is
               ' nothing to close.
               If dsgrid.Tables(0).Rows.Count = 0 Then
                  blnthumbnail = False
                  objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                  objMain.tbtnthumbnails.Caption = "Thumbnails"
                  objMain.tbtnthumbnails.Hint = "Thumbnail View"
                  objMain.mnuThumbnails.Caption = "Thumbnails"
                  objMain.mnuImagePreview.Enabled = True
                  If objMain.mnuImagePreview.Checked Then
                     objMain.pnlPicture.Visible = True
                  End If
                  blnRedrawTh = False
                  Exit Sub
               End If
               dsgrid.Dispose()
            Else
               ' A search tab with no controls yet has no results to show, so thumbnails are
               ' switched off; a tab that has controls goes on to build the view.
               If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                  If objMain.tcMain.SelectedTabPage.Controls.Count = 0 Then
                     blnquery = False
                     blnthumbnail = False
                     objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
                     objMain.tbtnthumbnails.Caption = "Thumbnails"
                     objMain.tbtnthumbnails.Hint = "Thumbnail View"
                     objMain.mnuThumbnails.Caption = "Thumbnails"
                     objMain.mnuImagePreview.Enabled = True
                     If objMain.mnuImagePreview.Checked Then
                        objMain.pnlPicture.Visible = True
                     End If
                  Else
                     blnquery = True
                  End If
               End If
            End If
         End If
         ' The wait dialog opens only after all the early exits, which is why those paths do not
         ' close it.
         WaitDialogFrm(Nothing)
         ' The thumbnail panel is added to the selected tab page and filled over it, with pnlTop
         ' kept docked at the top for the paging controls.
         objMain.tcMain.SelectedTabPage.Controls.Add(pnlThControl)
         pnlThControl.BringToFront()
         pnlThControl.Dock = DockStyle.Fill
         pnlTop.Dock = DockStyle.Top

         ' Thumbnail mode disables the image preview and multi-selection for as long as tiles are
         ' shown.
         If blnquery Then
            objMain.mnuImagePreview.Enabled = False
            objMain.pnlPicture.Visible = False
            blnthumbnail = True
            blnMultiSelect = False
            ' On a refresh the page comes from TxtCurrpage, and CurrentRow becomes that page's
            ' first row index; page 3, for example, starts at row 100.
            If blnThRefresh Then
               Currpage = CInt(TxtCurrpage)
               CurrentRow = (Currpage - 1) * 50
            End If
            ' Pages hold 50 rows. For example, 120 rows give Math.Ceiling(2.4) = 3 pages, and 0
            ' rows give 0 pages, which falls into the all-disabled branch below.
            Totpage = CInt(Math.Ceiling(objMain.gvActiveView.RowCount / 50))
            txtPage.Text = CStr(Currpage)
            lblTotPage.Text = "of " & Totpage

            If Totpage <= 1 Then
               CmdFirst.Enabled = False
               CmdPrev.Enabled = False
               CmdNext.Enabled = False
               CmdLast.Enabled = False
            Else
               ' With more than one page, each button follows the current page.
               CmdFirst.Enabled = Currpage > 1
               CmdPrev.Enabled = Currpage > 1
               CmdNext.Enabled = Currpage < Totpage
               CmdLast.Enabled = Currpage < Totpage
            End If
            DrawThumbnail()
         Else
            ' When no view is built, the toolbar button keeps offering "Thumbnails".
            objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(3)
            objMain.tbtnthumbnails.Caption = "Thumbnails"
            objMain.tbtnthumbnails.Hint = "Thumbnail View"
            objMain.mnuThumbnails.Caption = "Thumbnails"
         End If
         blnRedrawTh = False
         objMain.Activate()
         ' The Catch block below also closes the wait dialog, so a failure during drawing does not
         ' leave it open.
         WaitDialogFormClose(True)
      Catch ex As Exception
         WriteLog(ex.ToString)
         WaitDialogFormClose(True)
         If Show_Error = True Then MsgBox(ex.ToString)
         Exit Sub
      Finally
         blnRedrawTh = False
      End Try
   End Sub


   ''' <summary>
   ''' This sub generate the thumbnails
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub DrawThumbnail()
      Dim intRows As Integer = 0
      Dim intSpacex, intSpacey As Integer
      Dim intHieghtdoc, intwidthdoc As Integer
      Dim intNextWidth As Integer
      Dim intTop As Integer
      Dim strKeyID As String
      Dim strExt As String
      Dim objImgIcon As Image
      ' Tiles start 5 pixels in from the left and top and are spaced 25 pixels apart on both axes.
      intwidthdoc = 5
      intTop = 5
      intSpacex = 25
      intSpacey = 25
      ' The array is sized to the full row count so it can be indexed by absolute row number on
      ' any page. With 0 rows it is empty and neither loop runs.
      Dim objfile(objMain.gvActiveView.RowCount - 1) As UCth
      Try
         objMain.gvActiveView.ClearSelection()
         ' The scroll factor is read from the trackbar before drawing, so later changes to
         ' TrackTh.Value inside the loop do not change the size used for DV tiles.
         intScrollFactor = TrackTh.Value
         If objMain.trvExplorer.FocusedNode.RootNode.Tag = "LC" Then
            ' Drawing stops at the row where intRows / Currpage equals exactly 50. Page 1 from row
            ' 0 stops at row 50, and page 2 from row 50 stops at row 100 (100 / 2 = 50), so each
            ' page draws at most 50 tiles.
            For intRows = CurrentRow To objMain.gvActiveView.RowCount - 1
               If (intRows / Currpage) = 50 Then
                  Exit For
               End If
               objfile(intRows) = New UCth
               pnlWindow.Controls.Add(objfile(intRows))
               objfile(intRows).ThTag = "LC"
               objfile(intRows).Location = New System.Drawing.Point(intwidthdoc, intTop)
               objfile(intRows).FileFolderTag = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "Tag"))
               If objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Path")) IsNot Nothing AndAlso objMain.gvActiveView.GetRowCellValue(intRows, "Path") IsNot DBNull.Value Then
                  objfile(intRows).FilePath = CStr(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Path")))
               End If
               If objMain.gvActiveView.GetRowCellValue(intRows, "Size") Is DBNull.Value Then
                  objfile(intRows).FileSize = ""
               Else
                  objfile(intRows).FileSize = ConvertSize(CLng(objMain.gvActiveView.GetRowCellValue(intRows, "Size")))
               End If
               objfile(intRows).FileName = CStr(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Name")))
               ' LC tiles are always drawn at the fixed SizeConst size, and the trackbar is held
               ' at 0 while they are built.
               TrackTh.Value = 0
               objfile(intRows).CtlSize = New Size(SizeConst.Width, SizeConst.Height)
               If objMain.gvActiveView.GetRowCellValue(intRows, "ID") IsNot DBNull.Value Then objfile(intRows).Fid = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "ID"))
               ' When a row has no Picture, PImage is first assigned from the Path value. If that
               ' gives an image, it is stored back in the grid; otherwise a large icon for the
               ' file extension is cached in Picture, Thumbnail is cleared, and the tile reads the
               ' icon back.
               If objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Picture")) Is DBNull.Value Then
                  strExt = System.IO.Path.GetExtension(CStr(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Name"))))
                  objfile(intRows).PImage = objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Path"))
                  If objfile(intRows).PImage IsNot Nothing Then
                     objMain.gvActiveView.SetRowCellValue(intRows, objMain.gvActiveView.Columns("Picture"), objfile(intRows).PImage)
                  Else
                     objImgIcon = getLargeIcon(strExt)
                     objMain.gvActiveView.SetRowCellValue(intRows, objMain.gvActiveView.Columns("Picture"), objImgIcon)
                     objMain.gvActiveView.SetRowCellValue(intRows, objMain.gvActiveView.Columns("Thumbnail"), DBNull.Value)
                     objfile(intRows).PImage = objMain.gvActiveView.GetRowCellValue(intRows, "Picture")
                  End If
               Else
                  objfile(intRows).PImage = objMain.gvActiveView.GetRowCellValue(intRows, "Picture")
               End If
               objfile(intRows).CurrentPage = 1
               If objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("FLAGICON")) IsNot Nothing AndAlso objMain.gvActiveView.GetRowCellValue(intRows, "FLAGICON") IsNot DBNull.Value Then objfile(intRows).RowFlag = CInt(objMain.gvActiveView.GetRowCellValue(intRows, "FLAGICON"))
               objfile(intRows).FileIcon = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "Icon"))
               ' DoEvents lets the panel paint each tile as soon as it is placed.
               Application.DoEvents()
               ' The x position moves on by one tile plus spacing, and intNextWidth tests whether
               ' another tile still fits. For example, with 100-pixel tiles in a 400-pixel panel,
               ' tiles go at x 5, 130 and 255; after the third, 505 is not below 400, so the row
               ' wraps to x 5 and top moves down by the tile height plus 25.
               intwidthdoc = intwidthdoc + objfile(intRows).Width + intSpacex
               intNextWidth = intwidthdoc + objfile(intRows).Width + intSpacex
               intHieghtdoc = objfile(intRows).Height
               If pnlWindow.Width > intNextWidth Then
                  intTop = intTop
               Else
                  intTop = intTop + objfile(intRows).Height + intSpacey
                  intwidthdoc = 5
               End If
               ' Clearing the array slot does not remove the tile, because pnlWindow.Controls
               ' still holds it.
               objfile(intRows) = Nothing
               OptimizeMemory()
            Next
         Else
            For intRows = CurrentRow To objMain.gvActiveView.RowCount - 1
               ' The same rule of 50 rows per page applies here as in the LC loop.
               If intRows / Currpage = 50 Then
                  blnRedrawTh = False
                  Exit For
               End If
               ' Under a DV node outside search results, the tile key is the row's Path;
               ' everywhere else it is the ID, or "" when the ID is missing or null.
               If objMain.trvExplorer.FocusedNode.Tag = "DV" AndAlso objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                  strKeyID = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "Path"))
               Else
                  If objMain.gvActiveView.GetRowCellValue(intRows, "ID") Is Nothing OrElse objMain.gvActiveView.GetRowCellValue(intRows, "ID") Is DBNull.Value Then
                     strKeyID = ""
                  Else
                     strKeyID = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "ID"))
                  End If
               End If
               objfile(intRows) = New UCth
               pnlWindow.Controls.Add(objfile(intRows))
               objfile(intRows).ThTag = "DV"
               objfile(intRows).Location = New System.Drawing.Point(intwidthdoc, intTop)
               objfile(intRows).FileIcon = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "Icon"))
               objfile(intRows).FileName = CStr(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Name")))
               If objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Path")) IsNot Nothing AndAlso objMain.gvActiveView.GetRowCellValue(intRows, "Path") IsNot DBNull.Value Then
                  objfile(intRows).FilePath = CStr(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Path")))
               End If
               objfile(intRows).FileFolderTag = CStr(objMain.gvActiveView.GetRowCellValue(intRows, "Tag"))
               ' DV tiles grow with the scroll factor: width by the factor and height by 1.66
               ' times it. A factor of 30 adds 30 to the width and 49.8 to the height, which
               ' becomes 50 when converted for Size.
               objfile(intRows).CtlSize = New Size(SizeConst.Width + intScrollFactor, SizeConst.Height + (intScrollFactor * 1.66))
               objfile(intRows).lblName.Text = CStr(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("Name")))
               objfile(intRows).Fid = strKeyID
               ' A stored Picture takes precedence, and the Thumbnail column is used only when
               ' Picture is null.
               If Not objMain.gvActiveView.GetRowCellValue(intRows, "Picture") Is DBNull.Value Then
                  objfile(intRows).PImage = objMain.gvActiveView.GetRowCellValue(intRows, "Picture")
               Else
                  objfile(intRows).PImage = objMain.gvActiveView.GetRowCellValue(intRows, "Thumbnail")
               End If
               If objMain.gvActiveView.GetRowCellValue(intRows, "Size") Is DBNull.Value Then
                  objfile(intRows).FileSize = ""
               Else
                  objfile(intRows).FileSize = ConvertSize(CLng(objMain.gvActiveView.GetRowCellValue(intRows, "Size")))
               End If
               objfile(intRows).CurrentPage = 1
               ' A null PageCount gives the tile 0 total pages.
               If objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("PageCount")) Is DBNull.Value Then objfile(intRows).TotalPage = 0 Else objfile(intRows).TotalPage = CInt(objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("PageCount")))
               ' The flag name is copied only together with a non-null flag icon.
               If objMain.gvActiveView.GetRowCellValue(intRows, objMain.gvActiveView.Columns("FLAGICON")) IsNot Nothing AndAlso objMain.gvActiveView.GetRowCellValue(intRows, "FLAGICON") IsNot DBNull.Value Then
                  objfile(intRows).RowFlag = CInt(objMain.gvActiveView.GetRowCellValue(intRows, "FLAGICON"))
                  objfile(intRows).RowFlagName = objMain.gvActiveView.GetRowCellValue(intRows, "FLAGNAME")
               End If
               ' ToString turns a DBNull cell into "", so a null value also counts as not checked
               ' out. A checkout by the current user gets one icon, and a checkout by anyone else
               ' gets another.
               If objMain.gvActiveView.GetRowCellValue(intRows, "Check Out").ToString = "" Then
                  ' Not checked out
               Else
                  If objMain.gvActiveView.GetRowCellValue(intRows, "Check Out").ToString = strUserId Then
                     objfile(intRows).CheckInOut = "CheckbyMe.ico"
                  Else
                     objfile(intRows).CheckInOut = "CheckOutByOther.ico"
                  End If
               End If
               Application.DoEvents()
               WaitCursor()
               intwidthdoc = intwidthdoc + objfile(intRows).Width + intSpacex
               intNextWidth = intwidthdoc + objfile(intRows).Width + intSpacex
               intHieghtdoc = objfile(intRows).Height
               If pnlWindow.Width > intNextWidth Then
                  intTop = intTop
               Else
                  intTop = intTop + objfile(intRows).Height + intSpacey
                  intwidthdoc = 5
               End If
               OptimizeMemory()
               objfile(intRows) = Nothing
            Next
         End If
         DefaultCursorProf()
         blnRedrawTh = False
         ' After the tiles are drawn, the toolbar button and menu switch to offer "Details" as the
         ' way back to the grid.
         objMain.tbtnthumbnails.Glyph = objMain.imglstcardview.Images(4)
         objMain.tbtnthumbnails.Caption = "Details"
         objMain.tbtnthumbnails.Hint = "Detail View"
         objMain.mnuThumbnails.Caption = "Details"
      Catch ex As Exception
         blnRedrawTh = False
         WriteLog(ex.ToString)
         If Show_Error = True Then MsgBox(ex.ToString)
         Exit Sub
      End Try
   End Sub

   ''' <summary>
   ''' This Sub change for the size of the thumbnails
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub TrackTh_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackTh.MouseUp
      Try

         Application.DoEvents()
         ' ChangeSizeDB runs before ImageSizeChange, and the wait dialog is shown only around the
         ' resize; the 100 ms pause comes before the redraw starts.
         ChangeSizeDB()
         WaitDialogFrm(Nothing)
         Threading.Thread.Sleep(100)
         ImageSizeChange()
         WaitDialogFormClose(True)
      Catch ex As Exception
         WaitDialogFormClose(True)
         WriteLog(ex.ToString)
         If Show_Error = True Then MsgBox(ex.ToString)
         Exit Sub
      End Try
   End Sub


   ''' <summary>
   ''' This sub for increase the size of the thumbnails
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub cmdPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPlus.Click
      Try
         ' The button stays disabled until the resize ends, which stops repeated clicks from
         ' starting overlapping redraws. Every exit path, including the Catch, enables it again.
         cmdPlus.Enabled = False
         ' The step is 10 and the cap is 100. A value already at 100 is kept and nothing is
         ' saved or redrawn; for example, 95 becomes 100 and is resized.
         If TrackTh.Value >= 100 Then
            TrackTh.Value = 100
            cmdPlus.Enabled = True
            Exit Sub
         Else
            TrackTh.Value = Math.Min(TrackTh.Value + 10, 100)
         End If
         ChangeSizeDB()
         WaitDialogFrm(Nothing)
         ImageSizeChange()
         WaitDialogFormClose(True)
         cmdPlus.Enabled = True
      Catch ex As Exception
         WaitDialogFormClose(True)
         cmdPlus.Enabled = True
         WriteLog(ex.ToString)
         If Show_Error = True Then MsgBox(ex.ToString)
         Exit Sub
      End Try
   End Sub


   ''' <summary>
   ''' This Sub for decrease the size of the thumbnails
   ''' </summary>
   ''' <param name="sender"></param>
   ''' <param name="e"></param>
   ''' <remarks></remarks>
   Private Sub CmdMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMinus.Click
      Try
         ' The button stays disabled while the resize runs and is enabled again on every exit
         ' path, including a failure.
         CmdMinus.Enabled = False
         ' The step is 10 and the floor is 0. For example, 5 becomes 0 and is saved and resized;
         ' a value already at 0 returns without saving or resizing.
         If TrackTh.Value <= 0 Then
            TrackTh.Value = 0
            CmdMinus.Enabled = True
            Exit Sub
         Else
            TrackTh.Value = Math.Max(TrackTh.Value - 10, 0)
         End If
         ChangeSizeDB()
         WaitDialogFrm(Nothing)
         'Call Image arrangement as per the TrackbarSize
         ImageSizeChange()
         WaitDialogFormClose(True)
         CmdMinus.Enabled = True
      Catch ex As Exception
         WaitDialogFormClose(True)
         CmdMinus.Enabled = True
         WriteLog(ex.ToString)
         If Show_Error = True Then MsgBox(ex.ToString)
         Exit Sub
      End Try
   End Sub


#End Region
End Class
End Namespace
