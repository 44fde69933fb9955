' Event handlers for the PDF editor form that copy values typed into the property panel onto the
' object selected in AxVSPDFEdit1, plus a handler that deletes pages. Most editors follow one
' pattern: EditValueChanged, Enter and Leave only set pending flags such as blnX or blnTPenWd, and
' pressing Enter writes the value inside a beginUpdate/endUpdate pair and clears the flags. The
' selected objects (objpdf, objtxt, objpen, objbrush, objimg, objann, objTxtann) and the bounds
' fields tx, ty, wd and hg are shared form state that these handlers only read or update. Each
' handler logs exceptions through WriteLog and shows them in a MsgBox only when Show_Error is
' True.
#Region "Imports"
Imports System.IO
Imports System.Xml
Imports System.Drawing.Printing
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
#End Region

Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Color Panel"
    ''' <summary>
    ''' On Enter, builds an 8-digit AARRGGBB hex string from the colour editor and parses it as
    ''' Int64 for the brush colour. For example, A=255, R=16, G=0, B=8 gives "FF", "10", "0", "8",
    ''' which is padded to "FF100008" and parsed to 4279238664.
    ''' </summary>
    Private Sub clrflclr_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles clrflclr.KeyDown
        Dim strA, strR, strG, strB As String
        Dim HexColor As Color
        Dim HexA As String
        Try
            If e.KeyCode = Keys.Enter Then
                ' With no brush selected there is nothing to recolour, and the exit comes before
                ' beginUpdate, so no update is opened.
                If objbrush Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                HexColor = clrflclr.EditValue
                ' Hex drops leading zeros, for example Hex(8) = "8". Without this padding the four
                ' parts would not line up as fixed two-digit fields, and the parsed value would be
                ' wrong.
                strA = Hex(HexColor.A) : If strA.Length < 2 Then strA = "0" & strA
                strR = Hex(HexColor.R) : If strR.Length < 2 Then strR = "0" & strR
                strG = Hex(HexColor.G) : If strG.Length < 2 Then strG = "0" & strG
                strB = Hex(HexColor.B) : If strB.Length < 2 Then strB = "0" & strB
                HexA = strA & strR & strG & strB
                ' Only a fully transparent white is special-cased. It is stored as 0 instead of
                ' its parsed value 16777215, while any other colour with alpha 00 is parsed
                ' normally.
                If HexA = "00FFFFFF" Then
                    objbrush.Color = &H0    ' Transparent
                Else
                    objbrush.Color = Int64.Parse(HexA, System.Globalization.NumberStyles.HexNumber)
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub clrflclr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles clrflclr.Leave

    End Sub
#End Region

#Region "Delete page"
    ''' <summary>
    ''' Shows frmPdfDelete and then a Yes/No confirmation. Option 0 deletes the current page, and
    ''' the other option deletes a run of pages starting at spnFrom. Both branches refuse any delete
    ''' that would leave the document with no pages.
    ''' </summary>
    Private Sub btndeletepg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btndeletepg.ItemClick, tbtnDeletePg.ItemClick
        Dim objfrmDeletePg As frmPdfDelete
        Try
            setViewTool_None()
            objfrmDeletePg = New frmPdfDelete
            If objfrmDeletePg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Delete selected page
                If (DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A192"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes) Then
                    If objfrmDeletePg.rdgrpDelete.SelectedIndex = 0 Then
                        ' A single-page document cannot lose its current page, so message A214 is
                        ' shown and nothing is deleted.
                        If AxVSPDFEdit1.pageCount = 1 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A214"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        AxVSPDFEdit1.deletePage(AxVSPDFEdit1.CurrentPage)
                    Else
                        ' The wait cursor set here is reset by DefaultCursorProf in Finally,
                        ' including after the Exit Sub on the refusal path.
                        WaitCursor()
                        ' The range covers icount + 1 pages, and it is refused unless at least one
                        ' page would remain. For example, with 5 pages, icount = 3 deletes 4
                        ' pages, while icount = 4 is refused because 5 <= 5.
                        If AxVSPDFEdit1.pageCount <= objfrmDeletePg.icount + 1 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A214"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        AxVSPDFEdit1.deletePages(CInt(objfrmDeletePg.spnFrom.EditValue.ToString), objfrmDeletePg.icount + 1)
                    End If
                End If
                ' Refreshes the status-bar page label after any delete. It also runs when the user
                ' answers No, which simply re-shows the same values.
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        Finally
            ' Finally also runs after the Exit Sub calls above, so the dialog is always disposed
            ' and the cursor reset.
            objfrmDeletePg.Dispose()
            DefaultCursorProf()
        End Try
    End Sub
#End Region

#Region "Draw tools"
#Region "Text object"
    '''<summary>x coordinate of the selected object</summary>
    Private Sub spnx_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnx.EditValueChanged
        ' blnX is marked pending only while blnXEdit is True. blnXEdit is set by spnx_Enter and
        ' cleared by spnx_KeyDown, so values assigned in code while the editor has no focus do not
        ' mark a pending edit.
        Try
            If blnXEdit = True Then
                blnX = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnx.Enter
        Try
            blnXEdit = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnx_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnx.KeyDown
        Try
            'to assign property changes to selected object on pressing enter
            If e.KeyCode = Keys.Enter Then
                ' Only x comes from the editor. ty, wd and hg are reused from the shared fields,
                ' so setBounds rewrites the whole rectangle, and those fields must already hold
                ' the selected object's bounds.
                tx = spnx.EditValue
                blnX = False
                blnXEdit = False
                AxVSPDFEdit1.beginUpdate()
                objpdf.setBounds(tx, ty, wd, hg)
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    '''<summary>y coordinate of the selected object</summary>
    Private Sub spnY_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnY.EditValueChanged
        Try
            ' Follows the same rule as spnx: blnY is marked pending only between spnY_Enter and
            ' spnY_Leave or an Enter keypress.
            If blnYEdit = True Then
                blnY = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnY_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnY.Leave
        Try
            blnYEdit = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnY_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnY.Enter
        Try
            blnYEdit = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnY_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnY.KeyDown
        Try
            'to assign property changes to selected object on pressing enter
            If e.KeyCode = Keys.Enter Then
                ' Only y comes from the editor. The other three bounds are taken from the shared
                ' fields as they stand.
                ty = spnY.EditValue
                blnY = False
                blnYEdit = False
                AxVSPDFEdit1.beginUpdate()
                objpdf.setBounds(tx, ty, wd, hg)
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    '''<summary>Width of the selected object</summary>
    Private Sub spnPenWd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnPenWd.EditValueChanged
        Try
            ' The pending pen-width flag is recorded only for a text object shown in the property
            ' panel. Pen widths for other objects are applied directly on Enter without a flag.
            If pnlproperty.Visible = True AndAlso TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then  ' IVSPDFTextObj
                blnTPenWd = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnPenWd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnPenWd.KeyDown
        Try
            'to assign property changes to selected object on pressing enter
            If e.KeyCode = Keys.Enter Then
                ' A text object takes the width as its stroke pen width. Otherwise the width goes
                ' to objpen when one exists, and with neither nothing is written.
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
                    AxVSPDFEdit1.beginUpdate()
                    objtxt.strokePenWidth = spnPenWd.EditValue
                    blnTPenWd = False
                    AxVSPDFEdit1.endUpdate()
                ElseIf objpen IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    objpen.Width = spnPenWd.EditValue
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    '''<summary>Pen color of the selected object text</summary>
    Private Sub clrpnclr_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clrpnclr.EditValueChanged
        Try
            If pnlproperty.Visible = True AndAlso TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then  ' IVSPDFTextObj
                blnTPenClr = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' On Enter, packs the colour into the same padded AARRGGBB value as clrflclr_KeyDown. A text
    ''' object gets it as both stroke and fill colour, and otherwise objpen gets it. Unlike the
    ''' brush handler, there is no special case here: "00FFFFFF" becomes 16777215.
    ''' </summary>
    Private Sub clrPnClr_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles clrpnclr.KeyDown
        Dim strA, strR, strG, strB As String
        Dim HexColor As Color
        Dim HexA As String
        Try
            If e.KeyCode = Keys.Enter Then
                If TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
                    Application.DoEvents()
                    AxVSPDFEdit1.beginUpdate()
                    HexColor = clrpnclr.EditValue
                    strA = Hex(HexColor.A) : If strA.Length < 2 Then strA = "0" & strA
                    strR = Hex(HexColor.R) : If strR.Length < 2 Then strR = "0" & strR
                    strG = Hex(HexColor.G) : If strG.Length < 2 Then strG = "0" & strG
                    strB = Hex(HexColor.B) : If strB.Length < 2 Then strB = "0" & strB
                    HexA = strA & strR & strG & strB
                    objtxt.strokeColor = Int64.Parse(HexA, System.Globalization.NumberStyles.HexNumber)
                    objtxt.fillColor = Int64.Parse(HexA, System.Globalization.NumberStyles.HexNumber)
                    blnTPenClr = False
                    AxVSPDFEdit1.endUpdate()
                ElseIf objpen IsNot Nothing Then
                    AxVSPDFEdit1.beginUpdate()
                    HexColor = clrpnclr.EditValue
                    strA = Hex(HexColor.A) : If strA.Length < 2 Then strA = "0" & strA
                    strR = Hex(HexColor.R) : If strR.Length < 2 Then strR = "0" & strR
                    strG = Hex(HexColor.G) : If strG.Length < 2 Then strG = "0" & strG
                    strB = Hex(HexColor.B) : If strB.Length < 2 Then strB = "0" & strB
                    HexA = strA & strR & strG & strB
                    objpen.Color = Int64.Parse(HexA, System.Globalization.NumberStyles.HexNumber)
                    AxVSPDFEdit1.endUpdate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    '''<summary>height of the selected object</summary>
    Private Sub spnht_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnht.EditValueChanged
        Try
            ' blnHeight is marked pending only between spnht_Enter and spnht_Leave, so the
            ' read-back assignments in the width and font handlers do not set it.
            If blnHtEdit = True Then
                blnHeight = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnht_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnht.Leave
        Try
            blnHtEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnht_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnht.Enter
        Try
            blnHtEdit = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnht_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnht.KeyDown
        Try
            'to assign property changes to selected object on pressing enter
            If e.KeyCode = Keys.Enter Then
                ' Both height flags are cleared before the write, so the edit no longer counts as
                ' pending even if setBounds throws.
                blnHeight = False
                blnHtEdit = False
                hg = spnht.EditValue
                AxVSPDFEdit1.beginUpdate()
                objpdf.setBounds(tx, ty, wd, hg)
                AxVSPDFEdit1.endUpdate()
                ' Reads back the bounds the control actually holds after setBounds and refreshes x
                ' and y from them. Math.Round uses banker's rounding, so 12.6 shows as 13 and 12.5
                ' shows as 12.
                objpdf.getBounds(tx, ty, wd, hg)
                spnx.EditValue = Math.Round(tx, 0)
                spnY.EditValue = Math.Round(ty, 0)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    '''<summary>width of the selected object</summary>
    Private Sub spnwd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnwd.EditValueChanged
        Try
            ' blnwidth is marked pending only while spnwd has focus, between spnwd_Enter and
            ' spnwd_Leave or Enter.
            If blnWdEdit = True Then
                blnwidth = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnwd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnwd.Enter
        Try
            blnWdEdit = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnwd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnwd.Leave
        Try
            blnWdEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnWd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnwd.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Only the width comes from the editor. The shared tx, ty and hg complete the
                ' rectangle passed to setBounds.
                wd = spnwd.EditValue
                blnwidth = False
                blnWdEdit = False
                AxVSPDFEdit1.beginUpdate()
                objpdf.setBounds(tx, ty, wd, hg)
                AxVSPDFEdit1.endUpdate()
                ' As in the height handler, the stored bounds and the x/y editors are refreshed
                ' from the object after the write.
                objpdf.getBounds(tx, ty, wd, hg)
                spnx.EditValue = Math.Round(tx, 0)
                spnY.EditValue = Math.Round(ty, 0)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    '''<summary>set character spacing for the text object</summary>
    Private Sub spnchrspc_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spnchrspc.EditValueChanged
        Try
            ' Unlike the pen-width flag, character spacing is marked pending whenever the property
            ' panel is visible, whatever the type of the selected object.
            If pnlproperty.Visible = True Then
                blnTChrSpc = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub spnchrspc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spnchrspc.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Without a text object selected, Enter does nothing and blnTChrSpc stays set.
                If objtxt Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                objtxt.charSpacing = spnchrspc.EditValue
                blnTChrSpc = False
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Image object"

    '''<summary>browse image file and load image in pdf</summary>
    Private Sub btnImgFrmFile_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnImgFrmFile.ButtonClick
        Try
            If fldimage.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The chosen path is shown in the editor even when no image object is selected. In
                ' that case the file is not loaded.
                btnImgFrmFile.Text = fldimage.FileName
                If objimg Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                ' The inner Finally keeps beginUpdate and endUpdate paired if loadFromFile throws.
                ' The exception still reaches the outer Catch and is logged there.
                Try
                    objimg.loadFromFile(fldimage.FileName)
                Finally
                    AxVSPDFEdit1.endUpdate()
                End Try
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Annotation object"
    '''<summary>set icon for annotation object</summary>
    Private Sub lstnticon_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstnticon.KeyUp
        Try
            ' Handled on KeyUp rather than KeyDown. The annotation icon is taken from the list's
            ' SelectedValue at the moment the key is released.
            If e.KeyCode = Keys.Enter Then
                If objTxtann Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                objTxtann.IconType = lstnticon.SelectedValue
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Text object"
    '''<summary>enable text formatting after selecting text object / click on text object</summary>
    Private Sub btnfontstyle_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfontstyle.EditValueChanged
        Try
            ' Marks a pending font change while the property panel is visible. The font is applied
            ' only on Enter in btnfontstyle_KeyDown.
            If pnlproperty.Visible = True Then
                blnTFntStyl = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub btnFontStyle_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnfontstyle.ButtonClick
        Try
            ' Only stores the picked font in fntText and shows its description. The selected
            ' object is not changed until Enter is pressed in the editor.
            If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                btnfontstyle.Text = FontDialog1.Font.ToString
                fntText = FontDialog1.Font
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    '''<summary>set text formatting for selected object</summary>
    Private Sub btnfontstyle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnfontstyle.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If objtxt Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                ' Relies on fntText holding a font picked through btnFontStyle_ButtonClick. The
                ' name, size and style are copied separately onto the text object.
                objtxt.fontName = fntText.Name
                objtxt.fontSize = fntText.Size
                objtxt.fontStyle = fntText.Style
                blnTFntStyl = False
                AxVSPDFEdit1.endUpdate()
                ' After the font change, reads back the object's bounds and refreshes all four
                ' position and size editors with rounded values, so the stored tx, ty, wd and hg
                ' match what the control reports.
                objpdf.getBounds(tx, ty, wd, hg)
                spnht.EditValue = Math.Round(hg, 0)
                spnwd.EditValue = Math.Round(wd, 0)
                spnx.EditValue = Math.Round(tx, 0)
                spnY.EditValue = Math.Round(ty, 0)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>set content for annotation, update text in selected annotation object</summary>
    Private Sub txtAppContents_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAppContents.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' On Enter, writes the editor's text to the annotation's contents as is, including
                ' an empty string. It does nothing when no annotation is selected.
                If objann Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                objann.contents = txtappcontents.Text
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>set title for annotation, update text in selected annotation object</summary>
    Private Sub txttitle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txttitle.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' On Enter, writes the editor's text to the annotation's title as is, including an
                ' empty string. It does nothing when no annotation is selected.
                If objann Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                objann.title = txttitle.Text
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>set subject for annotation, update text in selected annotation object</summary>
    Private Sub txtsubject_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtsubject.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' On Enter, writes the editor's text to the annotation's Subject as is, including
                ' an empty string. It does nothing when no annotation is selected.
                If objann Is Nothing Then Exit Sub
                AxVSPDFEdit1.beginUpdate()
                objann.Subject = txtsubject.Text
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region
#End Region

End Class
End Namespace
