' Hosts the PDF editor form's startup and the handlers that keep its side panels in step with the
' embedded PDF control. On load it opens the file, asking for a password when the plain open
' fails. It then sets up the viewer, the profile and notes dock panels, and the file properties,
' and closes the form if nothing usable was opened. Later control events (click, context menu,
' object move, page change, selection change) all go through the shared selection field and the
' Fill helpers. Those helpers copy the selected object's bounds, pen, brush and text settings into
' the property editors.
Imports System.ComponentModel.ByteConverter
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports VSPDFEditorX
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmPdfEditor
#Region "Form Events"
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AxVSPDFEdit1.setActivationCode("YOUR_ACTIVATION_CODE", "licensee@example.com")
            ' Single quotes in the user id are doubled so it stays one SQL string literal, e.g.
            ' ab'c becomes ab''c. The name is stored with a leading space and is later written as
            ' the title of newly placed stamps.
            strUserFullName = " " & objDB.cmdExecuteScalar("Select fullname from usermaster where userid='" & Replace(strUserId, "'", "''") & "'", False)
            GenerateStampMenu()
            Dim objDoc As New VSPDFEditorX.VSPDFDoc
            ' A nonzero result from the plain open, with an empty password, is taken as a
            ' protected file, so the password form is prepared and the protected-open routine runs
            ' with both password flags set.
            If AxVSPDFEdit1.Load(strfladrs, "") <> 0 Then
                objfrmpswd = New frmPdfPswd
                blnpswd = True
                blnPswdProt = True
                open_pswdDFile()
            End If
            ' When the file fails the empty-password check, setup only continues if blnpswd is
            ' still True after the password step; otherwise the open counts as cancelled and the
            ' Finally block closes the form.
            If Not AxVSPDFEdit1.IsPasswordOK(strfladrs, "") Then
                If blnpswd = True Then
                    setViewTool_None()
                    AxVSPDFEdit1.ZoomMode = VSPDFEditorX.TxVSZoomMode.ZoomFitWindow
                    AxVSPDFEdit1.enableDefaultShortcuts = False
                    AxVSPDFEdit1.enableHyperlinks = True

                    ' The zoom that the fit-window mode produced is kept in izoom as the starting
                    ' zoom value.
                    izoom = AxVSPDFEdit1.Zoom
                    blnPrintOptions = getXml("PrintOptions")
                    blnpswd = False
                    ' The caption shows only the file name: everything after the last backslash,
                    ' or the whole path when there is none.
                    Me.Text = "Melranex PDF Editor-" & strfladrs.Substring(strfladrs.LastIndexOf("\") + 1)
                    bstpageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                    bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                Else
                    blnOpenCancelled = True
                    ' Exit Sub inside the Try still runs the Finally block, which sees
                    ' blnOpenCancelled and closes the form.
                    Exit Sub
                End If

                AxVSPDFEdit1.Visible = True
            Else

                setViewTool_None()
                AxVSPDFEdit1.ZoomMode = VSPDFEditorX.TxVSZoomMode.ZoomFitWindow
                AxVSPDFEdit1.enableDefaultShortcuts = False
                AxVSPDFEdit1.enableHyperlinks = True

                izoom = AxVSPDFEdit1.Zoom
                blnPrintOptions = getXml("PrintOptions")
                blnpswd = False
                AxVSPDFEdit1.Visible = True
                Me.Text = "Melranex PDF Editor - " & strfladrs.Substring(strfladrs.LastIndexOf("\") + 1)
                bstpageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)

            End If


            grpOther.Visible = False
            grpImage.Visible = False
            grpFont.Visible = False
            grpAnnotation.Visible = False
            grpLocSize.Visible = False
            grpProperty.Visible = True
            ' Every open starts in continuous view, so the single-page toggle is reset to match.
            AxVSPDFEdit1.viewMode = VSPDFEditorX.TxVSViewMode.ViewModeContinuous
            btnstSingle.Down = False

            ' Profile loading has its own Try so a failure here only shows a message and the notes
            ' and file-property setup below still runs.
            Try
                ' The last path segment of the parent id path is used as both the profile id here
                ' and the container file id queried below.
                Dim strProfileID As String = System.IO.Path.GetFileName(strFullParentIDPath)
                ProfileProperties1.clear_lkpProfile()
                ProfileProperties1.GetLookupData(strProfileID, True)
                ProfileProperties1.AllowEdit = False
                btnCancel.Visible = False
                btnSaveProfile.Visible = False
                ProfileProperties1.Show_lkpProfile = False
                If ProfileProperties1.dtProp.Rows.Count > 0 Then
                    ' Ampersands are doubled so the caption shows them literally rather than as
                    ' mnemonic markers, e.g. R&D is stored as R&&D.
                    Me.ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0)("ProfileName"), "&", "&&")
                End If

                ProfileProperties1.RightPanelProfile = True
            Catch ex As Exception
                MessageBox.Show("Error in loading profile property")
            End Try
            dcProfileProp.Visible = True
            Dim intpdfcondition As String
            ' The setting is read as at least three characters: the first is the dock mode (V, H
            ' or A), the second turns the profile window on with 1, and the third does the same
            ' for the notes window. For example, V10 gives a visible dock with the profile shown
            ' and notes hidden. A shorter value makes Substring throw, which skips the rest of the
            ' setup into the outer Catch.
            intpdfcondition = getXml("pdfeditprofile")
            If intpdfcondition.Substring(1, 1) = "1" Then
                Me.ProfileWindow.Visible = True
                Me.btnShowProfile.Checked = True
            Else
                Me.ProfileWindow.Visible = False
                Me.btnShowProfile.Checked = False
            End If
            If intpdfcondition.Substring(2, 1) = "1" Then
                Me.DocNotesWindow.Visible = True
                Me.btnShowDoc.Checked = True
            Else
                Me.DocNotesWindow.Visible = False
                Me.btnShowDoc.Checked = False
            End If
            If intpdfcondition.Substring(0, 1) = "V" Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            ElseIf intpdfcondition.Substring(0, 1) = "H" Then
                ' Hiding the whole dock also unchecks both show buttons, overriding what the
                ' second and third characters set above.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                btnShowDoc.Checked = False
                btnShowProfile.Checked = False
            ElseIf intpdfcondition.Substring(0, 1) = "A" Then
                ' For mode A the panel is made visible first and then switched to auto-hide. Any
                ' other first character leaves the dock visibility unchanged.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
            End If

            Dim dt As DataTable
            dt = objDB.cmdDataTable("Select fileid, linkto,SECURITYID,ownerid,notes from container where fileid='" & Replace(System.IO.Path.GetFileName(strFullParentIDPath), "'", "''") & "'")
            If dt.Rows.Count > 0 Then
                ' A non-null linkto takes priority over the file's own id as the folder whose
                ' notes the notes window uses.
                If Not IsDBNull(dt.Rows(0)("linkto")) Then
                    Me.DocNotesWindow.FileFolderId = dt.Rows(0)("linkto")
                Else
                    Me.DocNotesWindow.FileFolderId = dt.Rows(0)("fileid")
                End If
                ' SECURITYID and ownerid are kept in form fields as well as being handed to the
                ' notes window.
                SEID = dt.Rows(0)("SECURITYID")
                OWNERID = dt.Rows(0)("ownerid")
                Me.DocNotesWindow.SecurityID = SEID
                Me.DocNotesWindow.OWNERID = OWNERID
                If IsDBNull(dt.Rows(0)("notes")) Then
                    Me.DocNotesWindow.Notes = ""
                Else
                    Me.DocNotesWindow.Notes = dt.Rows(0)("notes")
                End If
            End If
            dt.Dispose()
            FillFileProperties(True)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' The Finally block runs on success, on error and on the cancelled exit. A document
            ' with zero pages that was not cancelled gets the A165 message before the form closes.
            If AxVSPDFEdit1.pageCount = 0 AndAlso Not blnOpenCancelled Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A165"), strDVTitleClient, MessageBoxButtons.OK)
                Me.Close()
            End If
            If blnOpenCancelled = True Then Me.Close()
        End Try
    End Sub
    Private Sub AxVSPDFEdit1_OnClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnClick
        Try
            ' The camera flag is one-shot: it is cleared before copying, so only the first click
            ' after arming copies the graphic selection to the clipboard. The click then returns
            ' the viewer to graphic selection.
            If blnCamera Then
                blnCamera = False
                AxVSPDFEdit1.CopyGraphicSelectionToClipboard()
                AxVSPDFEdit1.ViewerTool = VSPDFEditorX.TxVSViewerTool.ViewerToolSelectGraphic
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A204"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub AxVSPDFEdit1_OnContextPopup(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnContextPopupEvent) Handles AxVSPDFEdit1.OnContextPopup
        Try
            ' The selection is stored in the shared objpdf field, and the menu only appears when
            ' something is selected, with all five edit items enabled.
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                popupCopy.Enabled = True
                popupCut.Enabled = True
                popupDelete.Enabled = True
                popupProp.Enabled = True
                popupPaste.Enabled = True
                PopupMenu1.ShowPopup(Control.MousePosition)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub AxVSPDFEdit1_OnObjectPosChanged(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnObjectPosChangedEvent) Handles AxVSPDFEdit1.OnObjectPosChanged
        Try
            ' Only the location and size editors refresh on a move; pen, brush and text fields
            ' keep their values.
            If Not e.obj Is Nothing Then FillLocation_Size(e.obj)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub AxVSPDFEdit1_OnPageChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVSPDFEdit1.OnPageChange
        Try
            ' Only the status-bar page label is refreshed here, not the toolbar one set at load.
            bstStPageno.EditValue = "Page: " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' The first-page case is tested first, so a one-page document lands here and has all
            ' navigation disabled. On page 1 of 5, only next and last are enabled.
            If AxVSPDFEdit1.CurrentPage = 1 Then
                tbtnFirstpg.Enabled = False 'enable/disable first page
                tbtnprevpg.Enabled = False 'enable/disable prev page
                btnfirstpg.Enabled = False
                btnprevpg.Enabled = False
                btnStPrevPg.Enabled = False
                btnStFirstPg.Enabled = False
                If AxVSPDFEdit1.pageCount <> 1 Then
                    tbtnNextpg.Enabled = True 'enable/disable next page
                    tbtnLastpg.Enabled = True 'enable/disable last page

                    btnStNextPg.Enabled = True
                    btnstLastPg.Enabled = True
                    btnnextpg.Enabled = True
                    btnlastpg.Enabled = True
                Else
                    tbtnNextpg.Enabled = False 'enable/disable next page
                    tbtnLastpg.Enabled = False 'enable/disable last page

                    btnStNextPg.Enabled = False
                    btnstLastPg.Enabled = False
                    btnnextpg.Enabled = False
                    btnlastpg.Enabled = False
                End If
            ElseIf AxVSPDFEdit1.CurrentPage = AxVSPDFEdit1.pageCount Then
                tbtnFirstpg.Enabled = True
                tbtnprevpg.Enabled = True 'enable/disable prev page
                btnfirstpg.Enabled = True
                btnprevpg.Enabled = True
                btnStFirstPg.Enabled = True
                btnStPrevPg.Enabled = True
                tbtnNextpg.Enabled = False 'enable/disable next page
                tbtnLastpg.Enabled = False 'enable/disable last page

                btnStNextPg.Enabled = False
                btnstLastPg.Enabled = False
                btnnextpg.Enabled = False
                btnlastpg.Enabled = False
            Else
                ' Any page strictly between the first and last, e.g. 3 of 5, enables all
                ' navigation buttons on the toolbar, menu and status bar.
                If AxVSPDFEdit1.pageCount <> 1 Then
                    tbtnFirstpg.Enabled = True
                    tbtnprevpg.Enabled = True 'enable/disable prev page
                    btnfirstpg.Enabled = True
                    btnprevpg.Enabled = True
                    btnStPrevPg.Enabled = True
                    btnStFirstPg.Enabled = True
                    tbtnNextpg.Enabled = True 'enable/disable next page
                    tbtnLastpg.Enabled = True 'enable/disable last page

                    btnStNextPg.Enabled = True
                    btnstLastPg.Enabled = True
                    btnnextpg.Enabled = True
                    btnlastpg.Enabled = True
                End If
            End If
            FillFileProperties(False)

            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Location/Size"
    Private Sub FillLocation_Size(ByRef objpdf As VSPDFEditorX.IVSPDFObj)
        Try
            If objpdf Is Nothing Then Exit Sub
            Dim top As Double
            Dim left As Double
            Dim bottom As Double
            Dim right As Double

            ' getBounds fills the four variables by reference in the order left, top, bottom,
            ' right, and each is then shown rounded to a whole number.
            objpdf.getBounds(left, top, bottom, right)
            ' Each editor has its own Try, so a value it cannot accept disables just that spinner
            ' and the others are still filled.
            Try
                spnht.EditValue = Math.Round(right, 0)
                spnht.Enabled = True
            Catch ex As Exception
                spnht.Enabled = False
            End Try
            Try
                spnwd.EditValue = Math.Round(bottom, 0)
                spnwd.Enabled = True
            Catch ex As Exception
                spnwd.Enabled = False
            End Try
            Try
                spnx.EditValue = Math.Round(left, 0)
                spnx.Enabled = True
            Catch ex As Exception
                spnx.Enabled = False
            End Try
            Try
                spnY.EditValue = Math.Round(top, 0)
                spnY.Enabled = True
            Catch ex As Exception
                spnY.Enabled = False
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Object Property"
    Private Sub FillObjectProperies()
        Try
            ' The current selection replaces the shared objpdf field before its pen, brush and
            ' bounds are copied into the editors.
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                FillLocation_Size(objpdf)
                Try
                    ' The pen colour integer is turned into a hex string, e.g. 255 becomes FF,
                    ' before decrypt_color maps it to an editor colour.
                    clrpnclr.EditValue = decrypt_color(Hex(objpdf.getPen().Color))
                    clrpnclr.Enabled = True
                Catch ex As Exception
                    clrpnclr.Enabled = False
                End Try
                Try
                    spnPenWd.EditValue = objpdf.getPen().Width
                    spnPenWd.Enabled = True
                Catch ex As Exception
                    spnPenWd.Enabled = False
                End Try
                Try
                    ' A brush colour of 0 is shown as transparent instead of being converted.
                    If objpdf.getBrush().Color = 0 Then
                        clrflclr.EditValue = Color.Transparent
                    Else
                        clrflclr.EditValue = decrypt_color(Hex(objpdf.getBrush().Color))
                    End If
                    clrflclr.Enabled = True
                Catch ex As Exception
                    clrflclr.Enabled = False
                End Try

                PropertyGroups(objpdf)

                SetPropertyWindowCaption(objpdf)
            Else
                ' With nothing selected, the panel falls back to the document's file properties.
                FillFileProperties(False)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub SetPropertyWindowCaption(ByRef objpdf As VSPDFEditorX.IVSPDFObj)
        Dim strObjName As String
        Try
            ' The type tests run in order and the first match wins. A highlight annotation gets an
            ' empty name, and a type matching none leaves the string Nothing, which concatenates
            ' as empty, giving Object Properties [  ].
            If TypeOf objpdf Is VSPDFEditorX.IVSPDFHighlightAnnotationObj Then
                strObjName = ""
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFTextAnnotationObj Then
                strObjName = "Text Annotation"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFStampAnnotationObj Then
                strObjName = "Stamp Annotation"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFEllipseObj Then
                strObjName = "Ellipse"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFRectangleObj Then
                strObjName = "Rectangle"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFPathObj Then
                strObjName = "Path"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFImageObj Then
                strObjName = "Image"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFTextObj Then
                strObjName = "Text"
            ElseIf TypeOf objpdf Is VSPDFEditorX.IVSPDFLinkAnnotationObj Then
                strObjName = "Link"
            End If
            dcpnlProperty.Text = "Object Properties [ " & strObjName & " ]"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
#Region "Text Properties"
    Private Sub FillTextObject(ByRef objpdf As VSPDFEditorX.IVSPDFObj)
        Try
            ' DirectCast throws for anything that is not a text object, which lands in the outer
            ' Catch and is logged, so callers should pass only text objects.
            Dim objtext As VSPDFTextObj = DirectCast(objpdf, VSPDFEditorX.VSPDFTextObj)
            Try
                btnfontstyle.Text = objtext.fontName
                btnfontstyle.Enabled = True
            Catch ex As Exception
                btnfontstyle.Enabled = False
            End Try
            Try
                clrFont.EditValue = decrypt_color(Hex(objtext.fillColor))
                clrFont.Enabled = True
            Catch ex As Exception
                clrFont.Enabled = False
            End Try
            Try
                ' Character and word spacing share one Try, so a failure in either disables only
                ' the character spacing spinner.
                spnchrspc.EditValue = Math.Round(objtext.charSpacing, 0)
                spnWordspc.EditValue = Math.Round(objtext.wordSpacing, 0)
                spnchrspc.Enabled = True
            Catch ex As Exception
                spnchrspc.Enabled = False
            End Try

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region
    Private Sub btnImgFrmFile_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnImgFrmFile.ButtonClick
        Try
            Using opendlg As New OpenFileDialog
            If opendlg.ShowDialog() = DialogResult.OK Then
                ' The chosen path is shown even when no image is selected, in which case nothing
                ' is loaded.
                btnImgFrmFile.Text = opendlg.FileName
                Dim objpdf As VSPDFEditorX.VSPDFImageObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.VSPDFImageObj)
                If Not objpdf Is Nothing Then

                    ' The update bracket is closed in Finally so the control leaves update mode
                    ' even if loading the image file throws.
                    AxVSPDFEdit1.beginUpdate()
                    Try
                        objpdf.loadFromFile(opendlg.FileName)
                    Finally
                        AxVSPDFEdit1.endUpdate()
                    End Try
                End If
            End If
            End Using

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub AxVSPDFEdit1_OnSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AxVSPDFEdit1.OnSelectionChanged
        Try
            ' The new-stamp flag is one-shot: the first selection change after it is set titles
            ' the selected annotation with the user's name, and the flag is cleared whether or not
            ' an annotation was selected.
            If blnNewStamp Then
                Dim objpdf As VSPDFEditorX.VSPDFAnnotationObj = TryCast(AxVSPDFEdit1.getSelectionObject, VSPDFEditorX.IVSPDFAnnotationObj)
                If Not objpdf Is Nothing Then

                    AxVSPDFEdit1.beginUpdate()
                    objpdf.title = strUserFullName
                    AxVSPDFEdit1.endUpdate()
                End If
                blnNewStamp = False
            End If
            ' The property panel is refreshed on every selection change, including after the stamp
            ' title is set.
            FillObjectProperies()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


End Class
End Namespace
