' Handlers for a PDF editing form built around an ActiveX PDF editor control and DevExpress bars.
' Check-in saves the edited file, builds a one-row file record and hands it to clsFile.CheckIn; on
' success the form closes and matching rows in the main window's grid get a new thumbnail, size,
' dates, page count and version. The apply button writes the property panel's pending values to
' the selected text object, annotation, or pen/brush shape. The blnX/blnY/blnwidth/blnHeight
' flags, set elsewhere when a field is edited, decide which values are applied, and they are reset
' after use. Every handler logs exceptions with WriteLog and shows them only when Show_Error is
' set.
Imports System.Data.DataTable
Imports VSPDFEditorX.TxVSAPI
Imports VSPDFEditorX.TxVSViewerTool
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraBars.Helpers
Imports System.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns


Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "START MENU"


    ''' <summary>
    ''' Saves the open PDF to strfladrs, checks it in, then updates the main grid without a full
    ''' reload. The grid is only touched when the focused tree folder is the file's parent or the
    ''' Search tab is active. Otherwise EditHashTable is called for the focused node instead.
    ''' </summary>
    Private Sub tbtnCheckin_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnCheck_In.ItemClick, btnCheck_In.ItemClick
        Try
            ' Starts False and is passed to CheckIn. It is read later to decide whether the "Check
            ' Out" and "Out By" cells are cleared.
            Dim blnRetainChkOut As Boolean
            Dim tblfile As New DataTable
            ' The upper bound is 4, so the array holds five columns, matching the five added
            ' below.
            Dim lstColumns(4) As DataColumn
            lstColumns(0) = New DataColumn("Name", Type.GetType("System.String"))
            lstColumns(1) = New DataColumn("Path", Type.GetType("System.String"))
            lstColumns(2) = New DataColumn("ID", Type.GetType("System.String"))
            lstColumns(3) = New DataColumn("Size", Type.GetType("System.Double"))
            lstColumns(4) = New DataColumn("OCR", Type.GetType("System.Double"))
            tblfile.Columns.AddRange(lstColumns)

            Dim nrowfile As DataRow
            nrowfile = tblfile.NewRow

            nrowfile("Name") = Path.GetFileName(strfladrs)
            nrowfile("ID") = Path.GetFileName(strFullParentIDPath)
            ' GetPath returns a ">"-separated string. Only its first segment is stored as the
            ' row's Path.
            Dim strpth() As String = GetPath(nrowfile("ID"), "N").Split(">")

            nrowfile("Path") = strpth(0)

            ' The stored file size comes from the container table. Single quotes in the ID are
            ' doubled before the ID is placed in the SQL text.
            nrowfile("Size") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(CStr(nrowfile("ID")), "'", "''") & "'", False)
            nrowfile("OCR") = 0

            ' The save has to happen first, because the thumbnail below is built from strfladrs
            ' and the page count must reflect the saved document.
            AxVSPDFEdit1.Save(strfladrs)
            ' The page count is captured before New() is called on the editor, since it is needed
            ' afterwards for the grid and the next-page button.
            Dim Pagecnt As Integer = AxVSPDFEdit1.pageCount
            AxVSPDFEdit1.New()
            Dim btThumbnail() As Byte
            ' No thumbnail is built for password-protected files. btThumbnail stays Nothing in
            ' that case.
            If blnPswdProt = False Then
                btThumbnail = DirectCast(CreateThumbnail(strfladrs, WT, HT, Pagecnt, 1), Byte())
            Else
                btThumbnail = Nothing
            End If

            Dim strParentId As String

            ' Tree nodes whose Tag starts with "DR" carry the parent ID in column 1. For any other
            ' node, the Tag itself is the ID.
            If objMain.trvExplorer.FocusedNode.Tag.ToString().StartsWith("DR") Then
                strParentId = objMain.trvExplorer.FocusedNode.Item(1)
            Else
                strParentId = objMain.trvExplorer.FocusedNode.Tag
            End If
            ' This takes the 10 characters just before the last backslash. For
            ' "...\ABCDEFGHIJ\doc.pdf" it gives "ABCDEFGHIJ". A path with fewer than 10 characters
            ' before that backslash throws, and the Catch below handles it.
            If strParentId <> strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10) Then
                Call EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")), True)
            End If
            If objMain.Visible Then
                objMain.Focus()
            End If
            Dim tpath As String
            ' For links, the parent folder comes from the link path rather than the target path,
            ' so the comparison below matches the folder being displayed.
            If blnIsLink Then
                tpath = strFullParentIDPathLnk.Substring(strFullParentIDPathLnk.LastIndexOf("\") - 10, 10)
            Else
                tpath = strFullParentIDPath.Substring(strFullParentIDPath.LastIndexOf("\") - 10, 10)
            End If

            ' The form closes only when CheckIn reports success. On failure nothing is refreshed
            ' and the editor stays open.
            If clsFile.CheckIn(True, blnRetainChkOut, nrowfile) Then
                Me.Close()
                ' When clsFile signals that check-in already closed things, the grid refresh is
                ' skipped entirely.
                If clsFile.blnCheckinClose Then
                    Return
                End If
                If (strParentId = tpath) OrElse (objMain.tcMain.SelectedTabPage.Tag = "<Search>") Then
                    ' Visits every grid row, but updates only those whose Path equals the edited
                    ' file's path, or the link path when blnIsLink is set. All other rows hit
                    ' Continue For.
                    For icnt As Integer = 0 To objMain.gvActiveView.RowCount - 1
                        If (blnIsLink = False) AndAlso (objMain.gvActiveView.GetRowCellValue(icnt, "Path").ToString = strFullParentIDPath) Then
                        ElseIf (blnIsLink = True) AndAlso (objMain.gvActiveView.GetRowCellValue(icnt, "Path").ToString = strFullParentIDPathLnk) Then
                        Else
                            Continue For
                        End If
                        objMain.gvActiveView.SetRowCellValue(icnt, "Thumbnail", btThumbnail)
                        ' The profile pane and the next-page button are refreshed only for the
                        ' focused row. The button is enabled only when the document has more than
                        ' one page.
                        If objMain.gvActiveView.FocusedRowHandle = icnt Then
                            ShowProfile(Path.GetFileName(strFullParentIDPath), strFullParentIDPath, False)
                            If Pagecnt > 1 Then
                                objMain.cmdNextPg.Enabled = True
                            Else
                                objMain.cmdNextPg.Enabled = False
                            End If
                        End If
                        ' Rows whose Thumbnail cell is DBNull show the large icon for the file
                        ' extension. Otherwise the thumbnail bytes are decoded into a Bitmap for
                        ' the Picture column.
                        If objMain.gvActiveView.GetRowCellValue(icnt, "Thumbnail") Is System.DBNull.Value Then
                            objMain.gvActiveView.SetRowCellValue(icnt, "Picture", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(icnt, "Name"))))
                        Else
                            Dim md As New MemoryStream(btThumbnail)
                            Dim imgIcn As New Bitmap(md)
                            objMain.gvActiveView.SetRowCellValue(icnt, "Picture", imgIcn)
                        End If
                        ' When the checkout is not retained, the checkout columns are blanked and
                        ' the icon index is recomputed. The last argument to GetIconIDX marks
                        ' whether the row is a link.
                        If blnRetainChkOut = False Then
                            objMain.gvActiveView.SetRowCellValue(icnt, "Check Out", "")
                            objMain.gvActiveView.SetRowCellValue(icnt, "Out By", "")
                            If blnIsLink = True Then
                                objMain.gvActiveView.SetRowCellValue(icnt, "Icon", GetIconIDX(Path.GetExtension(strfladrs), 0, True))
                            Else
                                objMain.gvActiveView.SetRowCellValue(icnt, "Icon", GetIconIDX(Path.GetExtension(strfladrs), 0, False))
                            End If
                        End If
                        If (blnthumbnail = True) Then
                            objMain.ChangeThumbnail(objMain.gvActiveView.GetDataRow(icnt)("ID"), "1", icnt, 0, "")
                        End If
                        ' Both dates come from GetServerDateTime, not the local clock. They are
                        ' fetched by two separate calls.
                        objMain.gvActiveView.SetRowCellValue(icnt, "Modified Date", GetServerDateTime())
                        objMain.gvActiveView.SetRowCellValue(icnt, "Accessed Date", GetServerDateTime())
                        objMain.gvActiveView.SetRowCellValue(icnt, "PageCount", Pagecnt)
                        ' The size is re-read from the container table using the grid row's own
                        ' ID, so the value reflects the just-checked-in file.
                        Dim MyFSize As Double = objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & Replace(Convert.ToString(objMain.gvActiveView.GetRowCellValue(icnt, "ID")), "'", "''") & "'", False)
                        Dim strDisplayFLSize As String
                        ' CInt rounds halves to even, so 2560 bytes (2.5) shows "2 KB" and 3584
                        ' bytes (3.5) shows "4 KB". Anything under 512 bytes rounds to 0 and is
                        ' forced to "1 KB".
                        strDisplayFLSize = CInt(MyFSize / 1024).ToString + " KB"
                        If strDisplayFLSize = "0 KB" Then
                            strDisplayFLSize = "1 KB"
                        End If
                        objMain.gvActiveView.SetRowCellValue(icnt, "Display Size", strDisplayFLSize.ToString)

                        If blnCreateVersion Then
                            ' A blank or single-space Version is treated as the first version, so
                            ' the new value is 2. Otherwise the number is parsed and incremented,
                            ' so "3" becomes 4.
                            If objMain.gvActiveView.GetRowCellValue(icnt, objMain.gvActiveView.Columns("Version")).ToString = " " Or objMain.gvActiveView.GetRowCellValue(icnt, objMain.gvActiveView.Columns("Version")).ToString = "" Then
                                objMain.gvActiveView.SetRowCellValue(icnt, "Version", 2)
                            Else
                                objMain.gvActiveView.SetRowCellValue(icnt, "Version", CDbl(objMain.gvActiveView.GetRowCellValue(icnt, objMain.gvActiveView.Columns("Version")).ToString) + 1)
                            End If
                        End If

                        If blnthumbnail = True Then
                            objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(icnt, "ID"), "3", icnt, Pagecnt, "")
                        End If
                    Next
                Else
                    ' When the grid is not showing the file's folder, EditHashTable is called for
                    ' the focused node instead of editing rows.
                    Call EditHashTable(Path.GetFileName(objMain.trvExplorer.FocusedNode.Item("Path")), True)
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The dialog's first radio option prints the whole document and the second prints the current
    ''' page. Any other index leaves printWhat as it was. The dialog is disposed in Finally on every
    ''' path.
    ''' </summary>
    Private Sub btnPrintOptions_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPrintOptions.ItemClick

        Dim printOptions As New frmpdfPrinter
        Try
            If printOptions.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If printOptions.rgpPrint.SelectedIndex = 0 Then

                    AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.VSPDF_PRINT_DOCUMENT

                ElseIf printOptions.rgpPrint.SelectedIndex = 1 Then
                    AxVSPDFEdit1.printer.printWhat = VSPDFEditorX.TxVSPDFPrintWhat.VSPDF_PRINT_CURRENT_PAGE

                End If

                ' The checkbox state is only stored here in blnPrintOptions. It takes effect
                ' wherever printing reads that flag.
                blnPrintOptions = printOptions.chkPrint.Checked

            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        Finally
            printOptions.Dispose()
        End Try
    End Sub


#End Region
#Region "edit"
    ''' <summary>
    ''' Applies the property panel to whichever object is selected. The text object (objtxt) is
    ''' checked first, then the annotation (objAnn), then pen/brush shapes. Nothing happens when
    ''' objpdf is Nothing. Edits are wrapped in beginUpdate/endUpdate.
    ''' </summary>
    Private Sub btnapply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnapply.Click
        Dim A, R, Green, B As String
        Dim clrColor As System.Drawing.Color
        Dim strColor As String
        Try
            If objpdf IsNot Nothing Then


                If objtxt IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    ' Each pending flag is cleared as soon as its group is applied, so a second
                    ' click does not re-apply unchanged settings.
                    If blnTFntStyl Then
                        blnTFntStyl = False
                        objtxt.fontName = fntText.Name
                        objtxt.fontSize = fntText.Size
                        objtxt.fontStyle = fntText.Style
                    End If
                    If blnTChrSpc Then
                        blnTChrSpc = False

                        ' When the stroke color is 0, fillColor is set to &HFF000000 (alpha FF,
                        ' RGB 000000) before the spacing is applied.
                        If objtxt.strokeColor = 0 Then
                            objtxt.fillColor = &HFF000000UI
                        End If
                        objtxt.charSpacing = spnchrspc.EditValue
                    End If
                    If blnTPenWd Then
                        blnTPenWd = False
                        If objtxt.strokeColor = 0 Then
                            objtxt.strokeColor = &HFF000000UI
                        End If
                        objtxt.strokePenWidth = spnPenWd.EditValue
                    End If
                    If blnTPenClr Then
                        blnTPenClr = False

                        clrColor = CType(clrpnclr.EditValue, Color)
                        ' Each ARGB channel becomes two hex digits, with a zero added when Hex
                        ' returns one. A=255, R=0, G=128, B=10 gives "FF"+"00"+"80"+"0A" =
                        ' "FF00800A", parsed as 4278222858. The same color goes to both stroke and
                        ' fill.
                        A = Hex(clrColor.A)
                        If A.Length < 2 Then A = "0" & A
                        R = Hex(clrColor.R)
                        If R.Length < 2 Then R = "0" & R
                        Green = Hex(clrColor.G)
                        If Green.Length < 2 Then Green = "0" & Green
                        B = Hex(clrColor.B)
                        If B.Length < 2 Then B = "0" & B

                        strColor = A & R & Green & B
                        objtxt.strokeColor = Long.Parse(strColor, System.Globalization.NumberStyles.HexNumber)
                        objtxt.fillColor = Long.Parse(strColor, System.Globalization.NumberStyles.HexNumber)

                    End If
                    ' Only the edited spinner values overwrite the shared tx/ty/wd/hg fields.
                    ' Unedited fields keep the bounds last read back from the object.
                    If blnX Then
                        tx = spnx.EditValue
                    End If
                    If blnY Then
                        ty = spnY.EditValue
                    End If
                    If blnwidth Then
                        wd = spnwd.EditValue
                    End If
                    If blnHeight Then

                        hg = spnht.EditValue

                    End If
                    ' setBounds runs when the size changed and MoveTo runs when the position
                    ' changed, both with the current tx/ty/wd/hg. The flags are then reset.
                    If blnHeight = True Or blnwidth = True Then
                        objpdf.setBounds(tx, ty, wd, hg)
                        blnHeight = False
                        blnwidth = False
                    End If
                    If blnX = True Or blnY = True Then
                        objpdf.MoveTo(tx, ty)
                        blnX = False
                        blnY = False

                    End If
                    AxVSPDFEdit1.endUpdate()

                ElseIf objAnn IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    ' For annotations, each changed coordinate triggers its own MoveTo or
                    ' setBounds call right away. The values already in the shared fields fill in
                    ' the rest.
                    If blnX Then
                        tx = spnx.EditValue
                        blnX = False
                        objpdf.MoveTo(tx, ty)
                    End If

                    If blnY Then
                        ty = spnY.EditValue
                        blnY = False
                        objpdf.MoveTo(tx, ty)
                    End If
                    If blnwidth Then
                        wd = spnwd.EditValue
                        blnwidth = False
                        objpdf.setBounds(tx, ty, wd, hg)

                    End If
                    If blnHeight Then
                        hg = spnht.EditValue
                        blnHeight = False
                        objpdf.setBounds(tx, ty, wd, hg)
                    End If
                    ' Title, contents and subject are written only when they differ from the text
                    ' boxes, so unchanged properties are never reassigned.
                    If objAnn.title <> txttitle.Text Then
                        objAnn.title = txttitle.Text
                    End If
                    If objAnn.contents <> txtappcontents.Text Then
                        objAnn.contents = txtappcontents.Text
                    End If
                    If objAnn.Subject <> txtsubject.Text Then
                        objAnn.Subject = txtsubject.Text
                    End If
                    ' The icon type is applied only to text annotations (objTxtAnn), and only when
                    ' the list selection differs.
                    If Not objTxtAnn Is Nothing AndAlso Not objTxtAnn.IconType = lstnticon.SelectedValue Then
                        objTxtAnn.IconType = lstnticon.SelectedValue
                    End If


                    AxVSPDFEdit1.endUpdate()
                Else


                    AxVSPDFEdit1.beginUpdate()
                    If objpen IsNot Nothing Then

                        ' Pen width is always taken from the spinner. Bounds are always re-set for
                        ' pen shapes, even when no coordinate flag is pending.
                        objpen.Width = spnPenWd.EditValue
                        If blnwidth Then
                            wd = spnwd.EditValue
                            blnwidth = False
                        End If
                        If blnHeight Then
                            hg = spnht.EditValue
                            blnHeight = False
                        End If
                        If blnX Then
                            tx = spnx.EditValue
                            blnX = False
                        End If
                        If blnY Then
                            ty = spnY.EditValue
                            blnY = False
                        End If
                        objpdf.setBounds(tx, ty, wd, hg)
                    End If

                    If objbrush Is Nothing = False Then
                        clrColor = CType(clrflclr.EditValue, Color)
                        A = Hex(clrColor.A)
                        If A.Length < 2 Then A = "0" & A
                        R = Hex(clrColor.R)
                        If R.Length < 2 Then R = "0" & R
                        Green = Hex(clrColor.G)
                        If Green.Length < 2 Then Green = "0" & Green
                        B = Hex(clrColor.B)
                        If B.Length < 2 Then B = "0" & B
                        strColor = A & R & Green & B

                        ' Fully transparent white ("00FFFFFF") is written as color 0 rather than
                        ' the parsed 16777215. The pen color below follows the same rule.
                        If strColor = "00FFFFFF" Then
                            objbrush.Color = 0
                        Else
                            objbrush.Color = Long.Parse(strColor, System.Globalization.NumberStyles.HexNumber)
                        End If

                    End If
                    If objpen Is Nothing = False Then

                        clrColor = CType(clrpnclr.EditValue, Color)
                        A = Hex(clrColor.A)
                        If A.Length < 2 Then A = "0" & A
                        R = Hex(clrColor.R)
                        If R.Length < 2 Then R = "0" & R
                        Green = Hex(clrColor.G)
                        If Green.Length < 2 Then Green = "0" & Green
                        B = Hex(clrColor.B)
                        If B.Length < 2 Then B = "0" & B
                        strColor = A & R & Green & B
                        If strColor = "00FFFFFF" Then

                            objpen.Color = 0
                        Else
                            objpen.Color = Long.Parse(strColor, System.Globalization.NumberStyles.HexNumber)

                        End If
                    End If
                    AxVSPDFEdit1.endUpdate()
                    ' After the update, the object's real bounds are read back and rounded into
                    ' the spinners, so the panel shows what the editor accepted.
                    objpdf.getBounds(tx, ty, wd, hg)

                    spnwd.EditValue = Math.Round(wd, 0)
                    spnht.EditValue = Math.Round(hg, 0)
                    spnx.EditValue = Math.Round(tx, 0)
                    spnY.EditValue = Math.Round(ty, 0)

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the snapshot tool without setting blnCamera, unlike tbtnsnapshot_ItemClick.
    ''' </summary>
    Private Sub btnGraphic_Select_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            AxVSPDFEdit1.ViewerTool = vsViewerToolSnapShot

        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        End Try
    End Sub

    Private Sub tbtnsnapshot_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnsnapshot.ItemClick, btnSnapshot.ItemClick
        Try

            ' blnCamera is set before the tool switches, so the snapshot handling can tell this
            ' mode was chosen from the camera button.
            blnCamera = True
            AxVSPDFEdit1.ViewerTool = vsViewerToolSnapShot

        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        End Try
    End Sub

    Private Sub btnGrpSelection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGrpSelection.ItemClick, btnGroup.ItemClick
        Try
            If objpdf IsNot Nothing Then

                ' Grouping acts on the editor's current selection. The objpdf check only gates
                ' whether anything is selected.
                AxVSPDFEdit1.GroupSelection()
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        End Try
    End Sub
    Private Sub btnuUnGrpSelection_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnuUnGrpSelection.ItemClick, btnUnGroup.ItemClick
        Try
            If objpdf IsNot Nothing Then

                AxVSPDFEdit1.UnGroupSelection()

            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        End Try
    End Sub
    Private Sub tbtnFront_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFront.ItemClick, btnBringFront.ItemClick
        Try
            If objpdf IsNot Nothing Then

                ' The object returned by getSelectionObject, not objpdf, is the one reordered.
                AxVSPDFEdit1.getSelectionObject().BringToFront()

            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        End Try
    End Sub
    Private Sub tbtnsendback_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnsendback.ItemClick, btnSendBack.ItemClick
        Try
            If objpdf IsNot Nothing Then

                AxVSPDFEdit1.getSelectionObject().SendToBack()

            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then MsgBox(exp.ToString)
        End Try
    End Sub

#End Region

    Private Sub frmPdfEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' The property panel is hidden on every resize. Its VisibleChanged handler then clears
            ' the pending X/Y flags.
            pnlproperty.Visible = False


            ' The editor is kept 12 pixels smaller than its host panel in both directions. The
            ' property panel takes the same reduced height.
            AxVSPDFEdit1.Size = New System.Drawing.Size(pnlaxvspdfedit1.Size.Width - 12, pnlaxvspdfedit1.Size.Height - 12)
            pnlproperty.Size = New System.Drawing.Size(pnlproperty.Size.Width, pnlaxvspdfedit1.Size.Height - 12)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub spnx_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnx.Leave
        Try

            ' Leaving the X spinner ends X editing mode but keeps blnX, so the value is still
            ' applied on the next apply click.
            blnXEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub pnlproperty_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlproperty.Resize
        Try

            ' The inner panel follows the property panel only above 557 pixels high or 180 pixels
            ' wide, staying 2 pixels smaller. Below those sizes it keeps its current dimensions.
            If pnlproperty.Size.Height > 557 Then
                PanelControl1.Height = pnlproperty.Size.Height - 2
            End If

            If pnlproperty.Size.Width > 180 Then
                PanelControl1.Width = pnlproperty.Size.Width - 2

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub pnlproperty_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlproperty.VisibleChanged
        Try
            ' Hiding the panel discards pending X/Y moves so a later apply does not move the
            ' object. Width and height flags are left as they are.
            If pnlproperty.Visible = False Then
                blnX = False
                blnXEdit = False
                blnY = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
