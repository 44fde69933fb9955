' Handles the PDF editor control's selection, click, key and password events for this form,
' together with the property-panel helpers those events drive. A selection change caches the
' selected object in objpdf, along with its pen, brush and bounds in the shared tx, ty, wd and hg
' fields. The click and key handlers then work on that cached object, so a selection has to happen
' first. By object type, one show_ routine copies the rounded bounds into the spin editors and
' stores the object in its typed field, while the sections for other types are hidden.
' Decrypt_color turns a hex string from Hex into a Color for the color editor, and each event
' handler logs its exceptions, showing them only when Show_Error is set.
Imports System.Windows.Forms
Imports System.Resources
Imports DevExpress.XtraEditors
Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Axlib_Events"
    ''' <summary>
    ''' Runs on every click of the editor control, alongside the other OnClick handler below. With
    ''' no cached selection the property panel is hidden. When camera mode is armed, the flag is
    ''' cleared on this click so the copy happens once: the graphic selection goes to the clipboard,
    ''' the viewer tool returns to none, and message A204 is shown.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnClick
        Try
            If objpdf Is Nothing Then
                pnlproperty.Visible = False
            End If
            If blnCamera = True Then
                blnCamera = False
                AxVSPDFEdit1.CopyGraphicSelectionToClipboard()
                AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtNone
                XtraMessageBox.Show(Message("A204"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the cached selection state from scratch on each selection change. Every typed
    ''' reference is cleared first, so a field left from the previous selection never carries over
    ''' to an object of a different type.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnSelectionChanged
        Try
            objpdf = Nothing
            objbrush = Nothing
            objann = Nothing
            objpen = Nothing
            objtxt = Nothing
            objimg = Nothing
            objstamp = Nothing
            objpdf = AxVSPDFEdit1.getSelectionObject
            ' Nothing here means the selection was cleared, and the properties button is then
            ' disabled.
            If objpdf IsNot Nothing Then
                btnprop1.Enabled = True
                ' The bounds go into the shared tx, ty, wd and hg fields, which the show_ routines
                ' round into the spin editors. The pen and brush are cached for the same panel.
                objpdf.getBounds(tx, ty, wd, hg)
                objpen = objpdf.getPen()
                objbrush = objpdf.getBrush()

                ' The checks run in a fixed order and each ends with Exit Sub, so only the first
                ' matching type picks the panel section. Each branch hides the sections that don't
                ' belong to its type before showing its own.
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj Then
                    ellipseobj_visible(False)
                    annotationobject_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_highlightobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
                    ellipseobj_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_annotaionObj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
                    annotationobject_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_ellipseobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj Then
                    annotationobject_visible(False)
                    ellipseobj_visible(False)
                    txtobj_visible(False)
                    show_imgobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
                    annotationobject_visible(False)
                    ellipseobj_visible(False)
                    Imgobj_visible(False)
                    show_textobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj Then
                    annotationobject_visible(False)
                    ellipseobj_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_Stampobj()
                    Exit Sub
                End If
                ' Rectangles and paths reach this branch and share the ellipse section, because
                ' ellipses were already taken by the earlier check. A selection that matches none
                ' of the types leaves the sections as they were but still enables the properties
                ' button.
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                    annotationobject_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_ellipseobj()
                    Exit Sub
                End If
            Else
                btnprop1.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Key code 115 opens properties: the object panel when something is selected, otherwise a file
    ''' properties window. Escape and Delete drop the cached selection, and other keys are ignored.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnKeyPress(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnKeyPressEvent) Handles AxVSPDFEdit1.OnKeyPress
        Dim strprint As String = ""
        Dim strcopy As String = ""

        Try
            If e.key = 115 Then
                If objpdf IsNot Nothing Then
                    ' Only the listed object types open the panel; any other selected type leaves
                    ' it as it is.
                    If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj Or TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                        pnlproperty.Visible = True
                    End If
                Else

                    ' The file properties window is built only once, guarded by blnfrmFlProp, and
                    ' later presses just show and focus the same instance.
                    If blnfrmFlProp = False Then
                        ' Print and copy permissions are passed to the window as the strings Yes
                        ' or No.
                        If AxVSPDFEdit1.canPrint = False Then
                            strprint = "No"
                        Else
                            strprint = "Yes"
                        End If
                        If AxVSPDFEdit1.canCopy = False Then
                            strcopy = "No"
                        Else
                            strcopy = "Yes"
                        End If

                        objfrmflprop = New frmPdfFlProp(AxVSPDFEdit1.getAuthor, AxVSPDFEdit1.getCreator, AxVSPDFEdit1.getKeywords, AxVSPDFEdit1.getProducer, AxVSPDFEdit1.getSubject, AxVSPDFEdit1.getTitle, strcopy, strprint, AxVSPDFEdit1.Filename)
                        blnfrmFlProp = True

                    End If
                    objfrmflprop.Show()
                    objfrmflprop.Focus()
                End If
            ElseIf e.key = Keys.Escape Then
                ' Escape also disarms camera mode, so a pending snapshot is cancelled before the
                ' next click.
                pnlproperty.Visible = False
                blnCamera = False
                objpdf = Nothing
            ElseIf e.key = Keys.Delete Then
                ' Delete clears every cached reference, the same set the selection handler resets,
                ' and hides the panel if it is open.
                objpdf = Nothing
                objbrush = Nothing
                objann = Nothing
                objpen = Nothing
                objtxt = Nothing
                objimg = Nothing
                objstamp = Nothing
                If pnlproperty.Visible = True Then
                    pnlproperty.Visible = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Supplies the password when the control opens a protected file. When blnpswd is set, the
    ''' trimmed text of the password form's Textbox1 is used; otherwise the control receives an
    ''' empty string.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnOpenPassword(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnOpenPasswordEvent) Handles AxVSPDFEdit1.OnOpenPassword
        Try
            If blnpswd = True Then
                e.password = objfrmpswd.Textbox1.Text.Trim
            Else
                e.password = ""
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region
#Region "Functions"
    ''' <summary>
    ''' Resets the viewer tool to none, logging the error instead of throwing if the control rejects
    ''' it.
    ''' </summary>
    Private Sub setViewTool_None()
        Try
            AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.vtNone
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Converts a hex string into a Color according to its length. Up to six digits are read as RGB
    ''' with alpha 255, while seven or eight digits carry alpha in front. Hex drops leading zeros,
    ''' so each length uses its own substring boundaries and missing high digits count as zero. A
    ''' length outside 1 to 8, or a parse failure that is logged, leaves the function returning the
    ''' default Color value.
    ''' </summary>
    Private Function Decrypt_color(ByVal value As String) As Color
        Dim clr As Color
        Dim trans, red, green, blue As String
        Try
            ' A single zero is widened to eight zeros so it takes the 8-digit path and yields
            ' alpha 0, red 0, green 0, blue 0. Without this step it would take the 1-digit path
            ' and come out opaque black.
            If value = "0" Then
                value = "00000000"
            End If
            Select Case value.Length
                ' One or two digits hold only blue: "A" parses to 10, giving alpha 255, red 0,
                ' green 0, blue 10.
                Case 1
                    trans = "255"
                    red = "00"
                    green = "00"

                    ' Each component is parsed to a number and stored as its decimal string. The
                    ' zero padding below doesn't change the value, since the strings are converted
                    ' back to integers when they are passed to Color.FromArgb.
                    blue = CInt(Long.Parse(value, Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                Case 2
                    trans = "255"
                    red = "00"
                    green = "00"
                    blue = CInt(Long.Parse(value, Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                ' With three digits, the first is green and the last two are blue, so "8FF" gives
                ' green 8 and blue 255.
                Case 3
                    trans = "255"
                    red = "00"
                    green = CInt(Long.Parse(value.Substring(0, 1), Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then
                        green = "0" & green
                    End If
                    blue = CInt(Long.Parse(value.Substring(1, 2), Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                Case 4
                    trans = "255"
                    red = "00"
                    green = CInt(Long.Parse(value.Substring(0, 2), Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then
                        green = "0" & green
                    End If
                    blue = CInt(Long.Parse(value.Substring(2, 2), Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                ' Five digits are one red digit followed by two green and two blue digits: "FFF00"
                ' gives red 15, green 255 and blue 0.
                Case 5
                    trans = "255"
                    red = CInt(Long.Parse(value.Substring(0, 1), Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then
                        red = "0" & red
                    End If
                    green = CInt(Long.Parse(value.Substring(1, 2), Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then
                        green = "0" & green
                    End If
                    blue = CInt(Long.Parse(value.Substring(3, 2), Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                ' Six digits are full RRGGBB with opaque alpha: "FF8000" gives red 255, green 128
                ' and blue 0.
                Case 6
                    trans = "255"
                    red = CInt(Long.Parse(value.Substring(0, 2), Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then
                        red = "0" & red
                    End If
                    green = CInt(Long.Parse(value.Substring(2, 2), Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then
                        green = "0" & green
                    End If
                    blue = CInt(Long.Parse(value.Substring(4, 2), Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                ' Seven digits put a single alpha digit first, so alpha can only be 0 to 15 here:
                ' "8FF0000" gives alpha 8 with pure red.
                Case 7
                    trans = CInt(Long.Parse(value.Substring(0, 1), Globalization.NumberStyles.HexNumber))
                    If trans.Length < 2 Then
                        trans = "0" & trans
                    End If
                    red = CInt(Long.Parse(value.Substring(1, 2), Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then
                        red = "0" & red
                    End If
                    green = CInt(Long.Parse(value.Substring(3, 2), Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then
                        green = "0" & green
                    End If
                    blue = CInt(Long.Parse(value.Substring(5, 2), Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
                ' Eight digits are full AARRGGBB: "80FF0000" gives alpha 128 with pure red.
                Case 8
                    trans = CInt(Long.Parse(value.Substring(0, 2), Globalization.NumberStyles.HexNumber))
                    If trans.Length < 2 Then
                        trans = "0" & trans
                    End If
                    red = CInt(Long.Parse(value.Substring(2, 2), Globalization.NumberStyles.HexNumber))
                    If red.Length < 2 Then
                        red = "0" & red
                    End If
                    green = CInt(Long.Parse(value.Substring(4, 2), Globalization.NumberStyles.HexNumber))
                    If green.Length < 2 Then
                        green = "0" & green
                    End If
                    blue = CInt(Long.Parse(value.Substring(6, 2), Globalization.NumberStyles.HexNumber))
                    If blue.Length < 2 Then
                        blue = "0" & blue
                    End If
                    clr = Color.FromArgb(trans, red, green, blue)
                    Return clr
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region
#Region "objects"
    ''' <summary>
    ''' Second handler on the same click event. It doesn't re-read the selection; it works on objpdf
    ''' as cached by the selection handler or cleared by the key handler. Any type not matched below
    ''' falls through to the ellipse section, whereas the selection handler needs an explicit match.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnClick
        Try
            If objpdf IsNot Nothing Then
                objpdf.getBounds(tx, ty, wd, hg)
                objpen = objpdf.getPen()
                objbrush = objpdf.getBrush()

                If TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj Then
                    ellipseobj_visible(False)
                    annotationobject_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_highlightobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
                    ellipseobj_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_annotaionObj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
                    annotationobject_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_ellipseobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj Then
                    annotationobject_visible(False)
                    ellipseobj_visible(False)
                    txtobj_visible(False)
                    show_imgobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
                    annotationobject_visible(False)
                    ellipseobj_visible(False)
                    Imgobj_visible(False)
                    show_textobj()
                    Exit Sub
                End If
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj Then
                    annotationobject_visible(False)
                    ellipseobj_visible(False)
                    Imgobj_visible(False)
                    txtobj_visible(False)
                    show_Stampobj()
                    Exit Sub
                End If
                ' Fallback for every remaining type, including rectangles and paths.
                annotationobject_visible(False)
                Imgobj_visible(False)
                txtobj_visible(False)
                show_ellipseobj()
            Else
                ' With nothing cached, the panel is hidden.
                pnlproperty.Visible = False
                objpdf = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

        Return
    End Sub
    ''' <summary>
    ''' Fills only the four geometry spin editors from the cached bounds.
    ''' </summary>
    Private Sub show_Stampobj()
        Try
            ' Each editor is set in its own Try, so a failure disables just that editor while the
            ' others are still filled. Values are rounded to whole units.
            spnht.EditValue = Math.Round(hg, 0)
            spnht.Enabled = True
        Catch ex1 As Exception
            spnht.Enabled = False

        End Try
        Try
            spnwd.EditValue = Math.Round(wd, 0)
            spnwd.Enabled = True
        Catch ex2 As Exception
            spnwd.Enabled = False

        End Try
        Try
            spnx.EditValue = Math.Round(tx, 0)
            spnx.Enabled = True
        Catch ex3 As Exception
            spnx.Enabled = False

        End Try
        Try
            spnY.EditValue = Math.Round(ty, 0)
            spnY.Enabled = True
        Catch ex4 As Exception
            spnY.Enabled = False

        End Try
    End Sub
    ''' <summary>
    ''' Fills the geometry editors, then keeps the selection as objimg and reveals the image
    ''' section.
    ''' </summary>
    Private Sub show_imgobj()
        Try
            spnht.EditValue = Math.Round(hg, 0)
            spnht.Enabled = True
        Catch ex1 As Exception
            spnht.Enabled = False

        End Try
        Try
            spnwd.EditValue = Math.Round(wd, 0)
            spnwd.Enabled = True
        Catch ex2 As Exception
            spnwd.Enabled = False

        End Try
        Try
            spnx.EditValue = Math.Round(tx, 0)
            spnx.Enabled = True
        Catch ex3 As Exception
            spnx.Enabled = False

        End Try
        Try
            spnY.EditValue = Math.Round(ty, 0)
            spnY.Enabled = True
        Catch ex4 As Exception
            spnY.Enabled = False

        End Try
        objimg = objpdf
        Imgobj_visible(True)
    End Sub

    ''' <summary>
    ''' Fills the geometry editors and keeps the highlight as objann.
    ''' </summary>
    Private Sub show_highlightobj()
        Try
            spnht.EditValue = Math.Round(hg, 0)
            spnht.Enabled = True
        Catch ex1 As Exception
            spnht.Enabled = False

        End Try
        Try
            spnwd.EditValue = Math.Round(wd, 0)
            spnwd.Enabled = True
        Catch ex2 As Exception
            spnwd.Enabled = False

        End Try
        Try
            spnx.EditValue = Math.Round(tx, 0)
            spnx.Enabled = True
        Catch ex3 As Exception
            spnx.Enabled = False

        End Try
        Try
            spnY.EditValue = Math.Round(ty, 0)
            spnY.Enabled = True
        Catch ex4 As Exception
            spnY.Enabled = False

        End Try
        objann = objpdf

    End Sub
    ''' <summary>
    ''' Fills the geometry, then the text settings from objtxt. Each setting has its own Try, so an
    ''' unreadable property disables only its editor.
    ''' </summary>
    Private Sub show_textobj()
        Try
            spnht.EditValue = Math.Round(hg, 0)
            spnht.Enabled = True
        Catch ex1 As Exception
            spnht.Enabled = False

        End Try
        Try
            spnwd.EditValue = Math.Round(wd, 0)
            spnwd.Enabled = True
        Catch ex2 As Exception
            spnwd.Enabled = False

        End Try
        Try
            spnx.EditValue = Math.Round(tx, 0)
            spnx.Enabled = True
        Catch ex3 As Exception
            spnx.Enabled = False

        End Try
        Try
            spnY.EditValue = Math.Round(ty, 0)
            spnY.Enabled = True
        Catch ex4 As Exception
            spnY.Enabled = False

        End Try
        ' This typed assignment sits outside any Try, so a failure here reaches the caller's Catch
        ' instead of disabling an editor.
        objtxt = objpdf
        Try
            btnfontstyle.EditValue = objtxt.fontName
            ' The new font is given to the dialog before the old one is disposed, so the dialog
            ' never holds a disposed font.
            Dim fntOld As Font = fntText
            fntText = New Font(objtxt.fontName, objtxt.fontSize)
            FontDialog1.Font = fntText
            If fntOld IsNot Nothing Then fntOld.Dispose()
            btnfontstyle.Enabled = True
        Catch ex As Exception
            btnfontstyle.Enabled = False

        End Try
        Try
            spnPenWd.EditValue = Math.Round(objtxt.strokePenWidth, 0)
            spnPenWd.Enabled = True
        Catch ex As Exception
            spnPenWd.Enabled = False

        End Try
        Try
            ' Hex turns the stroke color number into a hex string, and Decrypt_color maps it back
            ' to a Color for the color editor.
            clrpnclr.EditValue = Decrypt_color(Hex(objtxt.strokeColor))
            clrpnclr.Enabled = True
        Catch ex As Exception
            clrpnclr.Enabled = False

        End Try
        Try
            spnchrspc.EditValue = Math.Round(objtxt.charSpacing, 0)
            spnchrspc.Enabled = True
        Catch ex As Exception
            spnchrspc.Enabled = False

        End Try
        ' The text section is revealed last, after every editor has either received its value or
        ' been disabled.
        txtobj_visible(True)
    End Sub
#End Region

End Class
End Namespace
