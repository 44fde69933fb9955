' Forwards the PDF form's menu, toolbar and status-bar commands to the embedded AxVSPDFEdit1
' control: saving, printing, document properties, clipboard, undo and redo, rotation, zoom, page
' navigation, view modes and annotation tools. Many handlers first reset the active tool through
' setViewTool_None and then make one control call. Most catch blocks write the exception to the
' log and show it only when Show_Error is True. Form-level fields carry state between clicks:
' blnPrintOptions, blnfrmFlProp with objfrmflprop, izoom, blnNavigation and the object references
' cleared after a cut. The four navigation handlers switch three parallel button sets (menu,
' toolbar, status bar) on and off together, based on where the current page lies.
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports VSPDFEditorX
Imports VSPDFEditorX.TxVSViewerTool
Imports VSPDFEditorX.TxVSPDFAnnotationFlag

Namespace DranoLia
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Toolbar Operations"
    ''' <summary>
    ''' One handler serves both the menu and the toolbar Save buttons. It writes the open document
    ''' to the path held in strfladrs.
    ''' </summary>
    Private Sub btnsave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnsave.ItemClick, tbtnSave.ItemClick
        Try
            ' The form and the control each get the wait cursor, and both are cleared once Save
            ' returns or fails.
            Me.UseWaitCursor = True
            AxVSPDFEdit1.UseWaitCursor = True
            AxVSPDFEdit1.Save(strfladrs)
        Catch ex As Exception
            ' Each exception is always logged, but the message box appears only when Show_Error is
            ' True, so with it False the user sees nothing.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            AxVSPDFEdit1.UseWaitCursor = False
            Me.UseWaitCursor = False
        End Try

    End Sub

    ''' <summary>
    ''' The options form is created before the Try so the Finally block can dispose it on every
    ''' path, including the early Exit Sub when the user cancels.
    ''' </summary>
    Private Sub btnprint_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprint.ItemClick, tbtnPrint.ItemClick
        Dim objpdfPrint As New frmpdfPrinter
        Try
            setViewTool_None()
            ' While blnPrintOptions is False, the options form is shown before the printer dialog.
            ' Once it is True, this path goes straight to printWithDialog and sets no printWhat
            ' value here.
            If blnPrintOptions = False Then
                If objpdfPrint.ShowDialog = Windows.Forms.DialogResult.OK Then

                    ' SelectedIndex 0 means the current page and 1 means a page range. Any other
                    ' index leaves printWhat as it was.
                    If objpdfPrint.rgpPrint.SelectedIndex = 0 Then ' Print current page only
                        AxVSPDFEdit1.printer.printWhat = TxVSPDFPrintWhat.pwCurrentPage
                    ElseIf objpdfPrint.rgpPrint.SelectedIndex = 1 Then ' Print pages
                        AxVSPDFEdit1.printer.printWhat = TxVSPDFPrintWhat.pwPages
                    End If

                    ' The checkbox is read only after OK. Once it is ticked, the options form is
                    ' not shown again for later prints from this form.
                    blnPrintOptions = objpdfPrint.chkPrint.Checked
                    AxVSPDFEdit1.printer.printWithDialog()
                Else
                    ' Exit Sub on Cancel skips printing, and the Finally block still disposes
                    ' objpdfPrint.
                    Exit Sub
                End If
            Else
                AxVSPDFEdit1.printer.printWithDialog()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString())
            End If
        Finally
            objpdfPrint.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a window listing the document's metadata, its copy and print permissions, and its file
    ''' name.
    ''' </summary>
    Private Sub btnProperties_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnProperties.ItemClick
        Try
            Dim strCopy As String
            Dim strPrint As String
            ' blnfrmFlProp is set after the first creation, so later clicks only call Show on the
            ' existing objfrmflprop. The values passed to its constructor are not refreshed here.
            If blnfrmFlProp = False Then
                ' The control's canPrint and canCopy flags are turned into "Yes" or "No" strings
                ' for display.
                If Me.AxVSPDFEdit1.canPrint = False Then
                    strPrint = "No"
                Else
                    strPrint = "Yes"
                End If
                If Me.AxVSPDFEdit1.canCopy = False Then
                    strCopy = "No"
                Else
                    strCopy = "Yes"
                End If
                objfrmflprop = New frmPdfFlProp(AxVSPDFEdit1.getAuthor, AxVSPDFEdit1.getCreator, AxVSPDFEdit1.getKeywords, AxVSPDFEdit1.getProducer, AxVSPDFEdit1.getSubject, AxVSPDFEdit1.getTitle, strCopy, strPrint, AxVSPDFEdit1.Filename)               ' Document is Printable and CopyPermitted or not  
                blnfrmFlProp = True
            End If
            objfrmflprop.Show()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub Btnexit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles Btnexit.ItemClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cut is attempted only when the control reports a selection object.
    ''' </summary>
    Private Sub btncut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncut.ItemClick, tbtncut.ItemClick
        Try

            If AxVSPDFEdit1.getSelectionObject IsNot Nothing Then
                AxVSPDFEdit1.CutToClipboard()
            End If
            ' These references are cleared and the property panel is hidden on every cut, even
            ' when nothing was selected and no cut happened.
            objpdf = Nothing
            objbrush = Nothing
            objann = Nothing
            objpen = Nothing
            objtxt = Nothing
            objimg = Nothing
            objstamp = Nothing
            If pnlproperty.Visible Then
                pnlproperty.Visible = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btncopy_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncopy.ItemClick, tbtncopy.ItemClick
        Try
            ' No selection check is made here, unlike the cut handler.
            AxVSPDFEdit1.CopyToClipboard()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnpaste_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnpaste.ItemClick, tbtnPaste.ItemClick
        Try
            AxVSPDFEdit1.PasteFromClipboard()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The RedoAvailable check means EditorRedo is never called with nothing to redo. This catch
    ''' shows the message without logging and without checking Show_Error.
    ''' </summary>
    Private Sub btnredo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnredo.ItemClick, tbtnredo.ItemClick
        Try
            setViewTool_None()
            If AxVSPDFEdit1.RedoAvailable Then
                AxVSPDFEdit1.EditorRedo()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnUndo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUndo.ItemClick, tbtnundo.ItemClick
        Try
            setViewTool_None()
            ' EditorUndo runs only when the control reports that undo is available.
            If AxVSPDFEdit1.UndoAvailable Then
                AxVSPDFEdit1.EditorUndo()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The tool is replaced directly, so setViewTool_None is not called first.
    ''' </summary>
    Private Sub btnselectTxt_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnselectTxt.ItemClick, tbtnseltxt.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSVT_SELECTION
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnselectObj_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnselectObj.ItemClick, tbtnselectObj.ItemClick
        Try
            ' VSVT_SELECT is a different tool from VSVT_SELECTION, which the text-select handler
            ' uses.
            AxVSPDFEdit1.ViewerTool = VSVT_SELECT
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnrotateleft_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrotateleft.ItemClick, tbtnrotateleft.ItemClick
        Try
            setViewTool_None()
            ' The Boolean picks the direction: False here, and True in the rotate-right handler.
            AxVSPDFEdit1.rotatePage(False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnrotateright_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrotateright.ItemClick, tbtnrotateright.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.rotatePage(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The mode is set to zmCustom before Zoom is read, and the step is 10. For example, at Zoom
    ''' 100 izoom becomes 110 and is written back.
    ''' </summary>
    Private Sub btnzoomin_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomin.ItemClick, tbtnzoomin.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zmCustom
            ' izoom is a form-level field shared with the zoom-out handler.
            izoom = AxVSPDFEdit1.Zoom + 10
            AxVSPDFEdit1.Zoom = izoom
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnzoomout_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomout.ItemClick, tbtnzoomout2.ItemClick
        Try
            setViewTool_None()
            ' Here Zoom is read before the mode switch, then lowered by 10. For example, 110
            ' becomes 100. The value is passed on without clamping.
            izoom = AxVSPDFEdit1.Zoom - 10
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zmCustom
            AxVSPDFEdit1.Zoom = izoom
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfitwindow_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfitwindow.ItemClick, tbtnfitWindows.ItemClick
        Try
            setViewTool_None()
            ' The preset modes (fit page, normal size, fit width) replace any custom zoom that the
            ' zoom buttons set.
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zmFitPage
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnactualsize_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnactualsize.ItemClick, tbtnActualSize.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zmNormalSize
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnfitwidth_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfitwidth.ItemClick, tbtnfitwidth.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.ZoomMode = TxVSZoomMode.zmFitWidth
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The status-bar first-page button is also bound here, so all three button sets stay in step.
    ''' </summary>
    Private Sub btnfirstpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnfirstpg.ItemClick, btnStFirstPg.ItemClick, tbtnFirstpg.ItemClick
        Try
            setViewTool_None()
            Me.AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pnFirstPage)
            blnNavigation = True
            ' The status text is built from the control's live values. For example, CurrentPage 1
            ' of pageCount 12 gives "Page: 1 / 12".
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' On the first page, every backward button is disabled and every forward button is
            ' enabled. With a one-page document the forward buttons are still enabled.
            btnprevpg.Enabled = False
            tbtnprevpg.Enabled = False
            btnfirstpg.Enabled = False
            tbtnFirstpg.Enabled = False
            btnStPrevPg.Enabled = False
            btnStFirstPg.Enabled = False
            btnnextpg.Enabled = True
            tbtnNextpg.Enabled = True
            btnStNextPg.Enabled = True
            btnlastpg.Enabled = True
            tbtnLastpg.Enabled = True
            btnstLastPg.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnprevpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnprevpg.ItemClick, tbtnprevpg.ItemClick, btnStPrevPg.ItemClick
        Try
            setViewTool_None()
            Me.AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pnPrevPage)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' Reaching page 1 disables the backward set. Otherwise only the forward set is
            ' re-enabled, because after stepping back the next and last pages are always
            ' reachable.
            If AxVSPDFEdit1.CurrentPage = 1 Then
                btnprevpg.Enabled = False
                tbtnprevpg.Enabled = False
                btnfirstpg.Enabled = False
                tbtnFirstpg.Enabled = False
                btnStPrevPg.Enabled = False
                btnStFirstPg.Enabled = False
                btnnextpg.Enabled = True
                tbtnNextpg.Enabled = True
                btnStNextPg.Enabled = True
                btnlastpg.Enabled = True
                tbtnLastpg.Enabled = True
                btnstLastPg.Enabled = True
            Else
                btnnextpg.Enabled = True
                tbtnNextpg.Enabled = True
                btnStNextPg.Enabled = True
                btnlastpg.Enabled = True
                tbtnLastpg.Enabled = True
                btnstLastPg.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnnextpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnnextpg.ItemClick, tbtnNextpg.ItemClick, btnStNextPg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pnNextPage)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' The last page is detected when CurrentPage equals pageCount. For example, moving
            ' from 11 to 12 of 12 disables the forward set. Otherwise only the backward set is
            ' re-enabled.
            If AxVSPDFEdit1.CurrentPage = AxVSPDFEdit1.pageCount Then
                btnprevpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                tbtnFirstpg.Enabled = True
                btnStPrevPg.Enabled = True
                btnStFirstPg.Enabled = True
                btnnextpg.Enabled = False
                tbtnNextpg.Enabled = False
                btnStNextPg.Enabled = False
                btnlastpg.Enabled = False
                tbtnLastpg.Enabled = False
                btnstLastPg.Enabled = False
            Else
                btnprevpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                tbtnFirstpg.Enabled = True
                btnStPrevPg.Enabled = True
                btnStFirstPg.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This mirrors the first-page handler: forward buttons are disabled and backward buttons
    ''' enabled, even in a one-page document.
    ''' </summary>
    Private Sub btnlastpg_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnlastpg.ItemClick, tbtnLastpg.ItemClick, btnstLastPg.ItemClick
        Try
            setViewTool_None()
            AxVSPDFEdit1.navigate(TxVSPDFPageNavigation.pnLastPage)
            blnNavigation = True
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            btnnextpg.Enabled = False
            tbtnNextpg.Enabled = False
            btnStNextPg.Enabled = False
            btnlastpg.Enabled = False
            tbtnLastpg.Enabled = False
            btnstLastPg.Enabled = False
            btnprevpg.Enabled = True
            btnfirstpg.Enabled = True
            tbtnprevpg.Enabled = True
            tbtnFirstpg.Enabled = True
            btnStPrevPg.Enabled = True
            btnStFirstPg.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnsingle_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnsingle.ItemClick, tbtnSingle.ItemClick, btnstSingle.ItemClick
        Try
            ' vmSingle shows one page at a time, and the continuous handler switches to
            ' vmOneDimension.
            AxVSPDFEdit1.viewMode = TxVSViewMode.vmSingle

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btncontinuous_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btncontinuous.ItemClick, tbtncontinuous.ItemClick, btnstcontinuous.ItemClick
        Try

            ' This catch shows the message box without logging and without checking Show_Error.
            AxVSPDFEdit1.viewMode = TxVSViewMode.vmOneDimension
        Catch ex As Exception

            MsgBox(ex.ToString)
        End Try
    End Sub
#End Region


#Region "AnnotationOperations"
    ''' <summary>
    ''' The line, ellipse, rectangle, text and highlight handlers only switch ViewerTool. The image
    ''' and Bezier handlers call a Create method on the control instead.
    ''' </summary>
    Private Sub btnline_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine.ItemClick, tbtnLine.ItemClick
        Try

            AxVSPDFEdit1.ViewerTool = VSVT_LINECREATE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnellipse_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnellipse.ItemClick, tbtnEllipse.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSVT_ELLIPSECREATE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnrectangle_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnrectangle.ItemClick, tbtnRectangle.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSVT_RECTCREATE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnimage_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnimage.ItemClick, tbtnInsImg.ItemClick
        Try
            ' Unlike the tool-based handlers, this one calls a control method directly rather than
            ' setting ViewerTool.
            AxVSPDFEdit1.CreateImage()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnbezier_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnbezier.ItemClick, tbtnBezier.ItemClick
        Try
            AxVSPDFEdit1.CreateBezier()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub


    Private Sub btntext_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btntext.ItemClick, tbtntext.ItemClick, tbtnText1.ItemClick
        Try
            AxVSPDFEdit1.ViewerTool = VSVT_TEXTCREATE
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub btnannotation_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnannotation.ItemClick, tbtnnotes.ItemClick
        Try
            ' blnStickyNotes is set before the annotation is created, and popup windows are
            ' enabled after CreateTextAnnotation returns.
            blnStickyNotes = True
            AxVSPDFEdit1.CreateTextAnnotation()
            AxVSPDFEdit1.enablePopupWindows = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Four buttons share this handler, and all of them select the highlight-on-selection tool.
    ''' </summary>
    Private Sub btnhigh_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnhigh.ItemClick, tbtnHighlight.ItemClick, tbtnhighlt.ItemClick, tbtnhigh.ItemClick
        Try

            AxVSPDFEdit1.ViewerTool = VSVT_SELECTION_HIGHLIGHT
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

#End Region

End Class
End Namespace
