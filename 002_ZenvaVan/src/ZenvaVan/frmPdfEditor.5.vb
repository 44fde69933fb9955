' Handles the PDF editor form's keyboard, password and toolbar or menu commands by passing each
' one to the embedded AxVSPDFEdit1 control and adjusting the property dock panel, cursors and
' navigation buttons around it. Most command handlers first call setViewTool_None, so the
' control's current viewer tool is cleared before zooming, rotating, printing or navigating. The
' handlers share form-level fields set elsewhere in the partial class, such as the selected object
' objpdf, the file path strfladrs, the password dialog and Boolean flags that remember dialogs and
' options between clicks. Nearly every handler catches its own exceptions, logs them with WriteLog
' and shows them only when show_error is True. decrypt_color turns a hex colour string of one to
' eight digits into a Color.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.IO
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports VSPDFEditorX
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reacts to three key codes from the PDF control and ignores every other key. Any exception is
    ''' logged and, when show_error is set, also shown.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnKeyPress(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnKeyPressEvent) Handles AxVSPDFEdit1.OnKeyPress
        Dim stralignid As String = ""
        Dim strMail As String = ""
        Try
            ' Key code 115 works on the object held in objpdf, or on the file itself when no
            ' object is held.
            If e.key = 115 Then
                If Not objpdf Is Nothing Then


                    ' For each recognised object interface, the panel is made Visible and then set
                    ' to Hidden straight away, so it always ends hidden. An object matching none
                    ' of these interfaces leaves the panel as it was.
                    If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    End If

                Else
                    ' With no object held, the file's properties are loaded through
                    ' FillFileProperties(False), the same call the Properties button makes, and
                    ' the panel is then hidden.
                    FillFileProperties(False)
                    dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If

            ElseIf e.key = 27 Then
                dcpnlProperty.HideSliding()
                blnCamera = False
            ElseIf e.key = 46 Then
                dcpnlProperty.HideSliding()

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Raised when the control opens a password-protected PDF, and supplies the password through
    ''' e.password.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnOpenPassword(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnOpenPasswordEvent) Handles AxVSPDFEdit1.OnOpenPassword
        Try
            ' The text is read from the existing password dialog objfrmpswd only when blnpswd says
            ' that dialog was used. Surrounding spaces are trimmed. Otherwise an empty password is
            ' passed back.
            If blnpswd Then
                e.password = objfrmpswd.Textbox1.Text.Trim
            Else
                e.password = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer back to no active tool. Most of the commands below call this first, so a
    ''' selection or other tool left on from earlier is switched off before the command runs.
    ''' </summary>
    Private Sub setViewTool_None()
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsvtNone
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Parses a hex colour string into a Color, reading the last two digits as blue, the two before
    ''' as green, then red, then alpha. Each value is parsed to a number and kept as a decimal
    ''' string, and FromArgb turns those strings back into integers. Any extra leading "0" therefore
    ''' never changes the value. A string of any other length, a null value or a non-hex digit gives
    ''' the default Color, and the exception cases are also logged.
    ''' </summary>
    Private Function decrypt_color(ByVal value As String) As System.Drawing.Color
        Dim clr As System.Drawing.Color
        Try
            ' A bare "0" is widened to eight zeros, which gives alpha 0 and so a fully transparent
            ' black rather than the opaque black a one-digit "0" would give.
            If value = "0" Then value = "00000000"

            Dim alpha As String
            Dim red As String
            Dim green As String
            Dim blue As String
            Select Case value.Length
                ' One or two digits are all blue on an opaque colour. For example, "FF" gives
                ' alpha 255, red 0, green 0 and blue 255.
                Case 1
                    alpha = "255"
                    red = "00"
                    green = "00"
                    blue = CInt(Int64.Parse(value, System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
                Case 2
                    alpha = "255"
                    red = "00"
                    green = "00"
                    blue = CInt(Int64.Parse(value, System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr

                    'RGB color format
                Case 3
                    alpha = "255"
                    red = "00"
                    green = CInt(Int64.Parse(value.Substring(0, 1), System.Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then green = "0" & green
                    blue = CInt(Int64.Parse(value.Substring(1, 2), System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
                ' Four digits split evenly into green and blue, with red 0. For example, "1020"
                ' gives green 16 and blue 32.
                Case 4
                    alpha = "255"
                    red = "00"
                    green = CInt(Int64.Parse(value.Substring(0, 2), System.Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then green = "0" & green
                    blue = CInt(Int64.Parse(value.Substring(2, 2), System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
                ' Five digits put a single red digit in front of two green and two blue digits.
                Case 5
                    alpha = "255"
                    red = CInt(Int64.Parse(value.Substring(0, 1), System.Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then red = "0" & red
                    green = CInt(Int64.Parse(value.Substring(1, 2), System.Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then green = "0" & green
                    blue = CInt(Int64.Parse(value.Substring(3, 2), System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
                ' Six digits are the usual RRGGBB with full opacity. For example, "FF8000" gives
                ' red 255, green 128 and blue 0.
                Case 6
                    alpha = "255"
                    red = CInt(Int64.Parse(value.Substring(0, 2), System.Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then red = "0" & red
                    green = CInt(Int64.Parse(value.Substring(2, 2), System.Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then green = "0" & green
                    blue = CInt(Int64.Parse(value.Substring(4, 2), System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
                ' Seven digits add a single alpha digit in front, so "8FF0000" gives alpha 8 and
                ' red 255.
                Case 7
                    alpha = CInt(Int64.Parse(value.Substring(0, 1), System.Globalization.NumberStyles.HexNumber))
                    If alpha.Length < 2 Then alpha = "0" & alpha
                    red = CInt(Int64.Parse(value.Substring(1, 2), System.Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then red = "0" & red
                    green = CInt(Int64.Parse(value.Substring(3, 2), System.Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then green = "0" & green
                    blue = CInt(Int64.Parse(value.Substring(5, 2), System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
                ' Eight digits are full AARRGGBB. For example, "80FF0000" gives alpha 128, red
                ' 255, green 0 and blue 0, a half-transparent red.
                Case 8
                    alpha = CInt(Int64.Parse(value.Substring(0, 2), System.Globalization.NumberStyles.HexNumber))
                    If alpha.Length < 2 Then alpha = "0" & alpha
                    red = CInt(Int64.Parse(value.Substring(2, 2), System.Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then red = "0" & red
                    green = CInt(Int64.Parse(value.Substring(4, 2), System.Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then green = "0" & green
                    blue = CInt(Int64.Parse(value.Substring(6, 2), System.Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then blue = "0" & blue
                    clr = System.Drawing.Color.FromArgb(alpha, red, green, blue)
                    Return clr
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Both the menu and toolbar search buttons share one find window. It is created only on the
    ''' first click, when blnfrmfind is False. Later clicks show and focus the same instance again.
    ''' </summary>
    Private Sub btnSearch_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSearch.ItemClick, tbtnsearch.ItemClick
        Try
            If Not blnfrmfind Then
                objFrmFind = New frmpdfFind
                ' Setting this form as Owner keeps the find window above the editor, and it is
                ' closed together with the editor.
                objFrmFind.Owner = Me
                blnfrmfind = True
            End If
            objFrmFind.Show()
            objFrmFind.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Writes the document back to the path in strfladrs, replacing the existing file. The wait
    ''' cursor is shown on both the form and the control while the save runs.
    ''' </summary>
    Private Sub btnsave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnsave.ItemClick, tbtnSave.ItemClick
        Try
            Me.UseWaitCursor = True
            Me.AxVSPDFEdit1.UseWaitCursor = True
            AxVSPDFEdit1.SaveEx(strfladrs, TxVSPDFSaveMode.sm_replace)
            Me.AxVSPDFEdit1.UseWaitCursor = False
            Me.UseWaitCursor = False
            ' ClickSaveButton is set only after SaveEx returns without an exception. A failed save
            ' leaves it unchanged.
            ClickSaveButton = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            ' The catch block clears the wait cursors itself, because the lines that normally do
            ' so are skipped when SaveEx throws.
            Me.UseWaitCursor = False
            Me.AxVSPDFEdit1.UseWaitCursor = False
        End Try
    End Sub

    ''' <summary>
    ''' A fresh options dialog is built on every click and always disposed in Finally, even when it
    ''' is never shown.
    ''' </summary>
    Private Sub btnprint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprint.ItemClick, tbtnPrint.ItemClick
        Dim objfrm As New frmpdfPrinter
        Try
            setViewTool_None()

            ' Once the user ticks chkPrint in the options dialog, blnPrintOptions stays True and
            ' later clicks go straight to the printer dialog with the last chosen printWhat.
            If Not blnPrintOptions Then
                If objfrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Index 0 prints the whole document and index 1 only the current page. Any
                    ' other index leaves printWhat as it was.
                    If objfrm.rgpPrint.SelectedIndex = 0 Then
                        AxVSPDFEdit1.printer.printWhat = TxVSPDFPrintWhat.pw_document
                    ElseIf objfrm.rgpPrint.SelectedIndex = 1 Then
                        AxVSPDFEdit1.printer.printWhat = TxVSPDFPrintWhat.pw_CurrentPage
                    End If
                    blnPrintOptions = objfrm.chkPrint.Checked
                    AxVSPDFEdit1.printer.printWithDialog()
                End If
            Else
                AxVSPDFEdit1.printer.printWithDialog()
            End If

            '_________________AUDIT
            AddEvent(Path.GetFileName(strFullParentIDPath), AuditEvent.PrintPreview, MainModule.EventSource.SOURCE_MELRANEX)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            objfrm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as key code 115 with no object selected: loads the file's properties and
    ''' leaves the property panel hidden.
    ''' </summary>
    Private Sub btnProperties_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnProperties.ItemClick
        Try
            FillFileProperties(False)
            dcpnlProperty.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub Btnexit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Btnexit.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cuts only when the control reports a selected object. With nothing selected, no cut is made.
    ''' The property panel is closed at once in both cases.
    ''' </summary>
    Private Sub btncut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncut.ItemClick, tbtncut.ItemClick, popupCut.ItemClick
        Try
            If AxVSPDFEdit1.getSelectionObject() Is Nothing Then

            Else
                AxVSPDFEdit1.CutToClipboard()

            End If
            dcpnlProperty.HideImmediately()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copy and paste are passed straight to the control, which decides whether anything is
    ''' selected or on the clipboard.
    ''' </summary>
    Private Sub btncopy_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncopy.ItemClick, tbtncopy.ItemClick, popupCopy.ItemClick
        Try

            AxVSPDFEdit1.CopyToClipboard()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnpaste_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnpaste.ItemClick, tbtnPaste.ItemClick, popupPaste.ItemClick
        Try

            AxVSPDFEdit1.PasteFromClipboard()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Redo runs only when the control reports a step is available, so clicking with nothing to
    ''' redo does nothing. Unlike the other handlers, an error here is shown directly without being
    ''' written to the log.
    ''' </summary>
    Private Sub btnredo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnredo.ItemClick, tbtnredo.ItemClick
        Try

            setViewTool_None()
            If AxVSPDFEdit1.RedoAvailable() Then
                AxVSPDFEdit1.EditorRedo()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Undo checks UndoAvailable first, so an empty undo history makes the click do nothing.
    ''' </summary>
    Private Sub btnUndo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUndo.ItemClick, tbtnundo.ItemClick
        Try

            setViewTool_None()
            If AxVSPDFEdit1.UndoAvailable() Then
                AxVSPDFEdit1.EditorUndo()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switches the viewer to the text-selection tool, which stays active until another command
    ''' resets it.
    ''' </summary>
    Private Sub btnselectTxt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnselectTxt.ItemClick, tbtnseltxt.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsvtSelectText
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The tool is set to None first and only then to object selection, so the control always goes
    ''' through the None state before the object-selection tool is turned on.
    ''' </summary>
    Private Sub tbtnSelectObject1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnSelectObject1.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsvtNone
            AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsvtObjectSelect
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rotates with False and the matching right-rotate handler passes True. Both clear the active
    ''' tool first.
    ''' </summary>
    Private Sub btnrotateleft_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrotateleft.ItemClick, tbtnrotateleft.ItemClick
        Try

            setViewTool_None()
            AxVSPDFEdit1.rotatePage(False)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnrotateright_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrotateright.ItemClick, tbtnrotateright.ItemClick
        Try

            setViewTool_None()
            AxVSPDFEdit1.rotatePage(True)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The zoom mode is switched to custom so that the explicit Zoom value takes effect. The new
    ''' value is 10 points above the current one, so 100 becomes 110.
    ''' </summary>
    Private Sub btnzoomin_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomin.ItemClick, tbtnzoomin.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zoomCustom

            izoom = AxVSPDFEdit1.Zoom + 10
            AxVSPDFEdit1.Zoom = izoom
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Subtracts 10 from the current zoom, so 110 becomes 100. No lower limit is applied here, and
    ''' repeated clicks keep passing smaller values to the control.
    ''' </summary>
    Private Sub btnzoomout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomout.ItemClick, tbtnzoomout2.ItemClick
        Try

            setViewTool_None()
            izoom = AxVSPDFEdit1.Zoom - 10
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zoomCustom
            AxVSPDFEdit1.Zoom = izoom

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The three fit commands each set one of the control's preset zoom modes (whole page, 100
    ''' percent and page width) instead of a numeric zoom.
    ''' </summary>
    Private Sub btnfitwindow_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfitwindow.ItemClick, tbtnfitWindows.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zoomWholePage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnactualsize_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnactualsize.ItemClick, tbtnActualSize.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zoom100
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfitwidth_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfitwidth.ItemClick, tbtnfitwidth.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zoomWidth
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Jumps to the first page from the menu, status bar or toolbar button and sets blnNavigation.
    ''' The status bar then shows the page, for example "Page: 1 / 12".
    ''' </summary>
    Private Sub btnfirstpg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfirstpg.ItemClick, btnStFirstPg.ItemClick, tbtnFirstpg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pn_first)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " + String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' The first and previous buttons in the menu, toolbar and status bar are disabled, and
            ' the next and last buttons are enabled. This happens whatever the page count, so a
            ' one-page document still gets its forward buttons enabled.
            btnprevpg.Enabled = False : tbtnprevpg.Enabled = False : btnfirstpg.Enabled = False
            tbtnFirstpg.Enabled = False : btnStPrevPg.Enabled = False : btnStFirstPg.Enabled = False
            btnnextpg.Enabled = True : tbtnNextpg.Enabled = True : btnStNextPg.Enabled = True
            btnlastpg.Enabled = True : tbtnLastpg.Enabled = True : btnstLastPg.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
