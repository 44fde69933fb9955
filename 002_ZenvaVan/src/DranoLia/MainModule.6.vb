' Shared helpers for the main window: they cache file-type icons, parse month/day/year strings,
' and make PNG thumbnails from PDFs and images. ShowProfile fills the profile grid, preview
' picture and notes for the selected grid row, and calls ShowThumbnails to decode the stored
' thumbnail bytes. Other helpers print the active grid, animate a form in, open the new
' cabinet/folder dialog and delete rows from the active table. All of them work through the shared
' objMain form and objDB connection. Most of them catch exceptions, log them with WriteLog and
' show them only when Show_Error is True.
Option Strict Off
Option Explicit On
Namespace DranoLia
Partial Module MainModule

    ''' <summary>
    ''' Returns the large icon for an extension, caching it as PNG bytes in hstLargeIconList keyed
    ''' by the extension string. On a cache hit, a new Bitmap is built from the cached bytes on each
    ''' call. On a miss, the icon from clsIcon.GetDefaultIcon is converted, its PNG bytes are stored
    ''' and the converted bitmap is returned.
    ''' </summary>
    Public Function getLargeIcon(ByVal extn As String) As Image
        If hstLargeIconList.ContainsKey(extn) Then
            ' The stream is left open because a Bitmap built from a stream needs that stream for
            ' the bitmap's lifetime.
            Dim strm As New IO.MemoryStream(CType(hstLargeIconList(extn), Byte()))
            Dim Img As New Bitmap(strm)
            Return Img
        Else
            Dim objIcon As Icon
            objIcon = clsIcon.GetDefaultIcon(extn, 0, False)
            Dim imgIcon As Image = objIcon.ToBitmap()
            Dim sIcon() As Byte
            Dim ms As New IO.MemoryStream
            ' The icon is cached in PNG form so the cached bytes can be decoded later with the
            ' Bitmap(Stream) constructor.
            imgIcon.Save(ms, Imaging.ImageFormat.Png)
            ReDim sIcon(ms.Length)
            ms.Position = 0
            ms.Read(sIcon, 0, ms.Length)
            ms.Close()
            ' Add throws if the key already exists, but this branch runs only when ContainsKey was
            ' False.
            hstLargeIconList.Add(extn, sIcon)
            Return imgIcon
        End If
    End Function
    ''' <summary>
    ''' Parses a slash-separated string whose parts are month, day and year, in that order, and
    ''' returns the date part. Any extra parts after the third are ignored.
    ''' </summary>
    Public Function formatdate(ByVal strtemp As String) As Date
        Try
            Dim strSplitdate As String
            Dim strSplitMonth, strSplitYear, strdatearray() As String
            strdatearray = strtemp.Split("/")
            strSplitMonth = strdatearray(0)
            strSplitdate = strdatearray(1)
            strSplitYear = strdatearray(2)
            ' With Option Strict Off, the string parts are converted to Integer implicitly. A
            ' non-numeric part or an out-of-range month or day throws and goes to the Catch.
            Dim tempdate As New DateTime(strSplitYear, strSplitMonth, strSplitdate)
            Dim dtresult As DateTime = tempdate
            formatdate = dtresult.Date
        Catch ex As Exception
            ' On failure, the function result is never assigned, so the caller gets the default
            ' Date value.
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Fills the profile panel for the single selected row. Each profile property adds two rows to
    ''' a one-column table: the property name, then its value. It then loads the preview thumbnail
    ''' and the notes, and calls ShowTasks. When zero or several rows are selected, SetMainForm runs
    ''' instead.
    ''' </summary>
    Public Sub ShowProfile(ByVal strFileID As String, ByVal strPath As String, Optional ByVal blnLink As Boolean = False)
        Try
            If objMain.gvActiveView.SelectedRowsCount = 1 Then
                Dim rdAllProperties As FirebirdSql.Data.FirebirdClient.FbDataReader
                Dim rdTemp As FirebirdSql.Data.FirebirdClient.FbDataReader
                ' Lists the name, data type, required flag and id of each property in the profile
                ' attached to this file. Quotes in the id are doubled so the literal stays valid.
                rdAllProperties = objDB.cmdExecuteReader("select pr.propertyname, pr.datatype, pp.requiredfield,pr.propertyid from properties pr, profileproperties pp where pp.profileid=(select distinct profileid from fileprofile where fileid='" & Replace(strFileID, "'", "''") & "')  and pp.propertyid = pr.propertyid")
                rdTemp = objDB.cmdExecuteReader("select propertyid, propertyvalue from fileprofile where fileid='" & Replace(strFileID, "'", "''") & "'")
                Dim arrProp As New ArrayList
                Do While rdTemp.Read()
                    ' Each entry is the property id joined directly to its value. The lookups
                    ' below split it again by position, so they expect each property id to be
                    ' exactly six characters long.
                    arrProp.Add(rdTemp.Item(0) & rdTemp.Item(1))
                Loop
                rdTemp.Close()
                Dim FolderTable As New DataTable("Profile")
                Dim KeyColumn(0) As DataColumn
                KeyColumn(0) = New DataColumn("Profile", System.Type.GetType("System.String"))
                FolderTable.Columns.AddRange(KeyColumn)

                Dim newrow1 As DataRow
                Dim intCount As Integer
                Dim arrdtTemp() As String
                Dim profilename As String = objDB.cmdExecuteScalar("select profilename from profile where profileid=(select distinct profileid from fileprofile where fileid='" & Replace(strFileID, "'", "''") & "')", False)
                ' An ampersand is doubled so the group caption shows it literally instead of
                ' treating it as a mnemonic marker.
                objMain.grpProfile.Text = "Profile: " & Replace(profilename, "&", "&&")
                objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, Replace(profilename, "&", "&&"))
                Do While rdAllProperties.Read()
                    newrow1 = FolderTable.NewRow
                    newrow1(0) = rdAllProperties.Item(0)
                    FolderTable.Rows.Add(newrow1)
                    ' Date properties show only the part of the stored value before the first
                    ' space, parsed by formatdate and shown as a short date. Other types show the
                    ' raw value.
                    If rdAllProperties.Item(1) = "Date" Then
                        Dim strProfileVal As String = Nothing
                        newrow1 = FolderTable.NewRow
                        For intCount = 0 To arrProp.Count - 1
                            ' A linear search over arrProp compares the first six characters of
                            ' each entry with the property id, and the rest of the matching entry
                            ' is the value. If nothing matches, the value stays Nothing and the
                            ' value row is added empty.
                            If rdAllProperties.Item(3) = arrProp(intCount).ToString.Substring(0, 6) Then
                                strProfileVal = arrProp(intCount).ToString.Substring(6)
                                Exit For
                            End If
                        Next
                        ' If no value was found, this block is skipped, but the empty value row is
                        ' still added, so the name and value rows stay paired.
                        If strProfileVal <> Nothing Then
                            ReDim arrdtTemp(2)
                            arrdtTemp = strProfileVal.Split(" ")
                            newrow1(0) = formatdate(arrdtTemp(0)).ToShortDateString
                        End If
                        FolderTable.Rows.Add(newrow1)
                    Else
                        Dim strProfileVal As String = Nothing
                        newrow1 = FolderTable.NewRow
                        For intCount = 0 To arrProp.Count - 1
                            If rdAllProperties.Item(3) = arrProp(intCount).ToString.Substring(0, 6) Then
                                strProfileVal = arrProp(intCount).ToString.Substring(6)
                                Exit For
                            End If
                        Next
                        newrow1(0) = strProfileVal
                        FolderTable.Rows.Add(newrow1)
                    End If
                Loop
                rdAllProperties.Close()
                ' If the table is empty, the profile has no properties, so the grid is cleared and
                ' the caption is reset to plain text.
                If FolderTable.Rows.Count > 0 Then
                    objMain.gdProperty.DataSource = FolderTable
                    objMain.gvProfile.Columns(0).ColumnEdit = objMain.RepositoryItemMemoProfile
                    objMain.gvProfile.FocusedRowHandle = -1
                Else
                    objMain.gdProperty.DataSource = Nothing
                    objMain.grpProfile.Text = "Profile"
                    objMain.ToolTipCtlProfile.SetToolTip(objMain.grpProfile, "Profile")
                End If

                Try
                    ' Looks for the preview in this order: the Thumbnail cell already in the grid
                    ' row, then, on the search tab only, the container table in the database. When
                    ' neither gives an image, the no-preview image is shown.
                    If Not IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), objMain.gvActiveView.Columns("Thumbnail"))) Then
                        objMain.PicPrev.Image = ShowThumbnails(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), objMain.gvActiveView.Columns("Thumbnail")))
                    Else
                        If (objMain.tcMain.SelectedTabPage.Tag) = "<Search>" Then
                            If Not IsDBNull(objDB.cmdExecuteScalar("select thumbnail from container where fileid='" & Replace(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), objMain.gvActiveView.Columns("ID")) & "", "'", "''") & "'", True)) Then
                                Dim bt() As Byte = objDB.cmdExecuteScalar("select thumbnail from container where fileid='" & Replace(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), objMain.gvActiveView.Columns("ID")) & "", "'", "''") & "'", True)
                                objMain.PicPrev.Image = ShowThumbnails(bt)
                                ' The bytes fetched from the database are written back into the
                                ' grid row, so reselecting the row takes the first branch and
                                ' skips the query.
                                objMain.gvActiveView.SetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), "Thumbnail", bt)
                            Else
                                objMain.PicPrev.Image = SetNoPreviewImage()
                            End If
                        Else
                            objMain.PicPrev.Image = SetNoPreviewImage()
                        End If
                    End If
                Catch ex As Exception
                    objMain.PicPrev.Image = SetNoPreviewImage()
                    WriteLog(ex.ToString)
                    If Show_Error = True Then MsgBox(ex.ToString)
                End Try

                ' A DBNull note is shown as an empty string, and the box is then locked read-only.
                If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), objMain.gvActiveView.Columns("Notes"))) Then
                    objMain.txtNotes.Text = ""
                Else
                    objMain.txtNotes.Text = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.GetSelectedRows()(0), objMain.gvActiveView.Columns("Notes"))
                End If
                objMain.txtNotes.Properties.ReadOnly = True

                ShowTasks()

            Else
                SetMainForm()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    'Thumbnail
    Public Function CreateThumbnail(ByVal fpath As String, ByVal WT As Single, ByVal HT As Single, Optional ByRef intPageCount As Integer = 0, Optional ByVal intCurrPage As Integer = 1) As Byte()
        Dim thumbnailStream As New IO.MemoryStream
        Try
            If fpath.ToLower.EndsWith(".pdf") Then
                Dim loadresult As VSPDFEditorX.TxVSPDFError
                loadresult = objMain.AxVSPDFEditmain.Load(fpath, "")
                Dim bitmap As System.Drawing.Bitmap
                Dim gfx As System.Drawing.Graphics
                Dim [sbyte]() As Byte

                ' Only a zero load result is used. Any other result returns Nothing after
                ' resetting the editor.
                If loadresult = 0 Then 'No error
                    objMain.AxVSPDFEditmain.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.enPrintAllPages
                    Threading.Thread.Sleep(100)
                    intPageCount = objMain.AxVSPDFEditmain.pageCount
                    Dim W, H As Double
                    ' The page size comes back in points, and the next lines convert it to pixels
                    ' at 96 DPI. For example, 612 by 792 points becomes 816 by 1056 pixels.
                    objMain.AxVSPDFEditmain.getPageSize(intCurrPage, W, H)

                    Dim x, y As Integer
                    x = CInt(W * 96 / 72)
                    y = CInt(H * 96 / 72)
                    Dim HDC As System.IntPtr
                    Dim hwnd As IntPtr
                    Dim intCount As Integer
' Retry target: each failed attempt disposes the bitmap, brush and graphics, and tries again until
' intCount passes NOTH. Then it returns Nothing after resetting the editor.
CreatePicture:

                    bitmap = New System.Drawing.Bitmap(x, y) 'create new bitmap to paint to
                    gfx = System.Drawing.Graphics.FromImage(bitmap)

                    Dim brush As New System.Drawing.SolidBrush(System.Drawing.Color.White)
                    ' The bitmap is filled with white first, so page areas the control does not
                    ' paint are white.
                    gfx.FillRectangle(brush, New System.Drawing.Rectangle(0, 0, x, y)) 'set background to white
                    Application.DoEvents()
                    HDC = gfx.GetHdc() 'create an HDC from the graphics device context
                    Try
                        hwnd = HDC
                    Catch ex As Exception
                        bitmap.Dispose()
                        brush.Dispose()
                        gfx.ReleaseHdc(HDC)
                        gfx.Dispose()
                        intCount += 1
                        If intCount <= NOTH Then
                            GoTo CreatePicture
                        Else
                            CreateThumbnail = Nothing
                            objMain.AxVSPDFEditmain.[New]()
                            Exit Function
                        End If
                    End Try
                    ' The control paints the page into the bitmap's device context. The context
                    ' must be released with ReleaseHdc before the Graphics object is disposed.
                    objMain.AxVSPDFEditmain.paintPageToDc(hwnd, 1, 0, 0, 1, 0, 0, intCurrPage) 'do the actual painting
                    gfx.ReleaseHdc(HDC) 'release the device context.
                    gfx.Dispose()
                    brush.Dispose()
                    Dim percent As Double
                    ' In portrait, the height is limited to the requested HT or the page height,
                    ' whichever is smaller, and the width follows the aspect ratio. For example,
                    ' with 816 by 1056 pixels and HT 200, the ratio is about 1.294 and the width
                    ' is about 154.5, which is under the cap of 180. A width of 180 or more is
                    ' clamped to 180 and the height is recomputed.
                    If y >= x Then
                        percent = y / x
                        If y >= HT Then
                            HT = HT
                        Else
                            HT = y
                        End If
                        WT = HT / percent
                        If WT >= 180 Then
                            WT = 180
                            HT = percent * WT
                        End If
                    Else
                        ' In landscape, the same rule is mirrored: the width is limited, the
                        ' height follows, and the height is capped at 250. For example, with 800
                        ' by 400 and WT 300, the ratio is 2 and the height is 150.
                        percent = x / y
                        If x >= WT Then
                            WT = WT
                        Else
                            WT = x
                        End If
                        HT = WT / percent
                        If HT >= 250 Then
                            HT = 250
                            WT = percent * HT
                        End If
                    End If
                    Dim img As System.Drawing.Image
                    ' GetThumbnailImage takes integer sizes, so the Single bounds are converted
                    ' implicitly under Option Strict Off.
                    img = bitmap.GetThumbnailImage(WT, HT, New System.Drawing.Image.GetThumbnailImageAbort(AddressOf Thumbnailabort), IntPtr.Zero)
                    img.Save(thumbnailStream, Imaging.ImageFormat.Png)
                    img.Dispose()
                    [sbyte] = thumbnailStream.ToArray()
                    thumbnailStream.Close()
                    bitmap.Dispose()
                    ' The editor is reset with New after each attempt, including failures and the
                    ' outer Catch, so the next call starts from an empty document.
                    objMain.AxVSPDFEditmain.[New]()
                Else
                    [sbyte] = Nothing
                    objMain.AxVSPDFEditmain.[New]()
                End If
                Return [sbyte]
            Else
                OptimizeMemory()
                Dim Img As System.Drawing.Image
                If IO.Path.GetExtension(fpath).ToLower = ".ico" Then
                    Dim icon As System.Drawing.Icon = System.Drawing.Icon.ExtractAssociatedIcon(fpath)
                    Img = icon.ToBitmap
                Else
                    Img = System.Drawing.Image.FromFile(fpath)
                End If

                Dim percent As Double
                ' Uses the same aspect-ratio rules and caps of 180 and 250 as the PDF branch, but
                ' with the image's own size.
                If Img.Height >= Img.Width Then
                    percent = Img.Height / Img.Width
                    If Img.Height >= HT Then
                        HT = HT
                    Else
                        HT = Img.Height
                    End If
                    WT = HT / percent
                    If WT >= 180 Then
                        WT = 180
                        HT = percent * WT
                    End If
                Else
                    percent = Img.Width / Img.Height
                    If Img.Width >= WT Then
                        WT = WT
                    Else
                        WT = Img.Width
                    End If
                    HT = WT / percent
                    If HT >= 250 Then
                        HT = 250
                        WT = percent * HT
                    End If
                End If
                Dim img2 As System.Drawing.Image
                img2 = Img.GetThumbnailImage(WT, HT, New System.Drawing.Image.GetThumbnailImageAbort(AddressOf Thumbnailabort), IntPtr.Zero)
                img2.Save(thumbnailStream, Imaging.ImageFormat.Png)

                Dim [sbyte]() As Byte = thumbnailStream.ToArray()
                thumbnailStream.Close()
                Img.Dispose()
                Return [sbyte]
            End If
        Catch ex As Exception
            objMain.AxVSPDFEditmain.[New]()
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Decodes thumbnail bytes into a Bitmap and returns Nothing for Nothing input. It also shows
    ''' the open-file and page buttons only on the search tab or when the focused explorer root is
    ''' tagged DV. On an exception, it logs the error and returns Nothing.
    ''' </summary>
    Public Function ShowThumbnails(ByVal bt() As Byte) As Image
        Try
            If bt Is Nothing Then
                ShowThumbnails = Nothing
                Return ShowThumbnails
            End If
            ' The stream is not closed because the Bitmap built from it depends on the stream
            ' staying open.
            Dim strmImg As New IO.MemoryStream(bt)
            ShowThumbnails = New Bitmap(strmImg)
            If objMain.tcMain.SelectedTabPage.Tag = "<Search>" OrElse objMain.trvExplorer.FocusedNode.RootNode.Tag = "DV" Then
                objMain.pnlPrevNext.Visible = True
                objMain.cmdOpenFile.Visible = True
                objMain.cmdPrevPg.Visible = True
                objMain.cmdNextPg.Visible = True

            Else
                objMain.cmdOpenFile.Visible = False
                objMain.pnlPrevNext.Visible = False
                objMain.cmdPrevPg.Visible = False
                objMain.cmdNextPg.Visible = False

            End If
            Return ShowThumbnails
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' GetThumbnailImage requires an abort callback. Because this function's body is empty, it
    ''' returns the default False, so the thumbnail is never aborted.
    ''' </summary>
    Private Function Thumbnailabort() As Boolean

    End Function
    ''' <summary>
    ''' Returns one more than the largest rule id in rulemaster. If the query returns -1, it returns
    ''' 1; for example, a maximum of 7 gives 8.
    ''' </summary>
    Public Function getMaxRule() As Integer

        Try
            Dim r As Integer = objDB.cmdExecuteScalar("select  max(ruleid)  from rulemaster", False)

            getMaxRule = IIf(r = -1, 1, r + 1)
        Catch ex As Exception

            ' The error goes to the caller: the rule wizard's save rolls back and stays open.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Handles the objOpenvault NewCabinetFolder event by showing the creation dialog modally. In
    ''' folder mode, it changes the captions and hides the icon picker, which is used only for
    ''' cabinets.
    ''' </summary>
    Public Sub NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String, Optional ByVal blnTop As Boolean = False) Handles objOpenvault.NewCabinetFolder
        Try
            Dim frmObj As New frmNewCabinetFolder(blnIsFolder, strpath)
            If blnTop = True Then
                frmObj.TopMost = True
            Else
                frmObj.TopMost = False
            End If
            If blnIsFolder = True Then
                frmObj.Text = "New Folder"
                frmObj.lblName.Text = "Folder Name:"
                frmObj.cmbIcon.Visible = False
                frmObj.lblIcon.Visible = False
            Else
                frmObj.Text = "New Cabinet"
            End If
            ' ShowDialog blocks until the dialog closes. The form is disposed afterwards because a
            ' modal form is not disposed automatically on close.
            frmObj.ShowDialog()
            frmObj.TopMost = False
            frmObj.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a landscape, Letter-size print preview of the given grid. The header text comes from
    ''' the current tab, the focused task or the event-log date range, and the footer shows
    ''' strDVTitle.
    ''' </summary>
    Public Sub Grid_Print(ByRef gdPrint As DevExpress.XtraGrid.GridControl, Optional ByVal eventviewer As Boolean = False, Optional ByVal fromDate As String = "", Optional ByVal toDate As String = "")
        Try
            Dim printer As New DevExpress.XtraPrinting.PrintingSystem
            Dim link As New DevExpress.XtraPrinting.PrintableComponentLink
            Dim pageHF As DevExpress.XtraPrinting.PageHeaderFooter
            pageHF = link.PageHeaderFooter
            pageHF.Header.Font = New Font("Tahoma", 15, FontStyle.Regular, GraphicsUnit.Point, 0)
            pageHF.Header.Content.Clear()
            pageHF.Header.LineAlignment = DevExpress.XtraPrinting.BrickAlignment.Far
            If eventviewer = False Then
                If objMain.tcMain.SelectedTabPage.Text.Trim = "Search" Then
                    pageHF.Header.Content.AddRange(New String() {"Search Result"})
                    printer.PreviewFormEx.Text = strDVTitle & " - Search Result"
                ElseIf objMain.tcMain.SelectedTabPage.Text.Trim = "Tasks" Then
                    Dim TaskDetName As String = objMain.trvTask.FocusedNode.GetDisplayText(0)
                    pageHF.Header.Content.AddRange(New String() {"Task - " & objMain.trvTask.FocusedNode.GetDisplayText(0)})
                    printer.PreviewFormEx.Text = strDVTitle & " - " & objMain.trvTask.FocusedNode.GetDisplayText(0)
                Else
                    pageHF.Header.Content.AddRange(New String() {objMain.tcMain.SelectedTabPage.Text.Trim})
                    printer.PreviewFormEx.Text = strDVTitle & " - " & objMain.tcMain.SelectedTabPage.Text.Trim
                End If
            Else
                printer.PreviewFormEx.Text = strDVTitle & " - Event Log"
                If fromDate <> "" Then
                    pageHF.Header.Content.AddRange(New String() {"Events: " & fromDate & " to " & toDate})
                Else
                    pageHF.Header.Content.AddRange(New String() {"Events: "})
                End If
            End If
            pageHF.Footer.Content.Add(strDVTitle)
            objMain.gvActiveView.OptionsPrint.AutoWidth = True
            ' Tabs whose Tag starts with "<", other than "<Search>", hide the FILEID column and
            ' column index 5 while the document is built. Because And does not short-circuit, both
            ' sides are evaluated every time.
            If objMain.tcMain.SelectedTabPage.Tag.startswith("<") And objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.gvActiveView.Columns.Item("FILEID").Visible = False
                objMain.gvActiveView.Columns(5).Visible = False
            End If
            link.Component = gdPrint
            printer.PreviewFormEx.WindowState = FormWindowState.Normal
            printer.PreviewFormEx.Width += 40
            printer.PreviewFormEx.StartPosition = FormStartPosition.CenterScreen
            printer.PreviewFormEx.PrintingSystem.SetCommandVisibility(DevExpress.XtraPrinting.PrintingSystemCommand.SaveGraphic, DevExpress.XtraPrinting.CommandVisibility.None)
            printer.PreviewFormEx.AutoScroll = False
            printer.ShowPrintStatusDialog = False
            printer.ShowMarginsWarning = False
            printer.PageSettings.PaperKind = Printing.PaperKind.Letter
            printer.PreviewFormEx.PrintControl.ShowPageMargins = False
            link.Landscape = True


            link.Margins.Top = 75
            link.PrintingSystem = printer

            ' CreateDocument captures the grid with the current column visibility, so the columns
            ' can be shown again after the preview.
            link.CreateDocument()
            link.ShowPreview()
            If objMain.tcMain.SelectedTabPage.Tag.startswith("<") And objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.gvActiveView.Columns.Item("FILEID").Visible = True
                ' On the "<Personal>" tab, column 5 stays hidden after printing, while FILEID is
                ' shown again.
                If objMain.tcMain.SelectedTabPage.Tag <> "<Personal>" Then
                    objMain.gvActiveView.Columns(5).Visible = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fades a form in while moving it up and to the left from the given start point, in steps
    ''' based on the smaller side of iloop. When the loop ends, the opacity is set to 1.
    ''' </summary>
    Public Sub ShowEffect(ByRef frm As Form, ByVal stLocationX As Single, ByVal stLocationY As Single, ByVal iloop As Size)
        frm.Visible = True
        Dim interval As Int16 = 20
        frm.Opacity = 0

        Dim L As Single
        If iloop.Width > iloop.Height Then L = iloop.Height Else L = iloop.Width
        ' Step is evaluated once when the loop starts, so later changes to interval affect only
        ' the position offsets, not the number of passes. For example, L = 400 gives passes at 1,
        ' 21, up to 181, which is ten passes.
        For i As Int16 = 1 To L / 2 Step interval
            ' In landscape, each pass moves the form left by the aspect ratio times interval and
            ' up by interval. In portrait, the directions are swapped, so the movement follows the
            ' shape of iloop.
            If iloop.Width > iloop.Height Then
                stLocationX = stLocationX - (iloop.Width / iloop.Height * interval)
                stLocationY = stLocationY - (interval)
            Else
                stLocationX = stLocationX - (interval)
                stLocationY = stLocationY - (iloop.Height / iloop.Width * interval)

            End If
            interval += 20 / L
            Dim double_Frm As Double
            ' A local declared without an initializer inside a VB loop keeps its value between
            ' passes, so the opacity grows by 1/(L/2) on each pass.
            double_Frm += 1 / (L / 2)
            frm.Left = CInt(stLocationX)
            frm.Top = CInt(stLocationY)
            frm.Opacity = double_Frm
            frm.Refresh()
        Next
        frm.Opacity = 1
    End Sub

    ''' <summary>
    ''' Deletes the first row of objMain.ActiveTable whose ID equals FID by filtering the default
    ''' view. Deleting through the view marks that row as deleted in the table.
    ''' </summary>
    Public Sub ActiveTable_Remove(ByVal FID As String)
        Try
            ' Quotes in FID are doubled so the filter expression's string literal stays valid.
            objMain.ActiveTable.DefaultView.RowFilter = "ID='" & Replace(FID, "'", "''") & "'"
            If objMain.ActiveTable.DefaultView.Count > 0 Then
                objMain.ActiveTable.DefaultView.Item(0).Delete()
            End If
            ' This filter is restored whether or not a row was deleted.
            objMain.ActiveTable.DefaultView.RowFilter = "Name<>'???'"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Module
End Namespace
