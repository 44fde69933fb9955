' Builds the GDI+ TIFF encoder settings and handles the editor's side panels, which hold the
' document profile and the notes. assignEncoder fills form-level encoder fields once, and
' encoderAssigned guards it. The profile and notes toggle buttons, close handlers and dock panel
' events all keep the same visible state in step: the panel dcProfileProp is shown while either
' view is on and hidden when both are off. When both views show, the notes dock at the bottom with
' a splitter; when only notes show, they fill the panel. Saving a profile or changing notes is
' copied to the main window only when its focused grid row has this document's path.
Imports GalbeRio.ModMain
Namespace ZenvaVan
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Tiff Functions"

    ''' <summary>
    ''' Fills the form-level TIFF encoder fields that other code reads. It runs its body once: later
    ''' calls return at once while encoderAssigned is True.
    ''' </summary>
    Private Sub assignEncoder()
        Try

            ' encoderAssigned is set only at the end of the Try, so a failed run leaves it False
            ' and the next call tries again.
            If encoderAssigned Then Exit Sub

            Dim encoder As System.Drawing.Imaging.ImageCodecInfo
            ' If more than one encoder reports the TIFF MIME type, the last one wins. If none
            ' does, tifImageCodecInfo keeps its previous value.
            For Each encoder In System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
                If encoder.MimeType = "image/tiff" Then tifImageCodecInfo = encoder
            Next

            '//  defines Encoder object
            tifEncoderSaveFlag = System.Drawing.Imaging.Encoder.SaveFlag
            tifEncoderCompression = System.Drawing.Imaging.Encoder.Compression
            tifEncoderColorDepth = System.Drawing.Imaging.Encoder.ColorDepth

            '//  define encoder parameter
            tifEncoderParameterMultiFrame = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, System.Drawing.Imaging.EncoderValue.MultiFrame)
            tifEncoderParameterFrameDimensionPage = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, System.Drawing.Imaging.EncoderValue.FrameDimensionPage)
            tifEncoderParameterFlush = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, System.Drawing.Imaging.EncoderValue.Flush)
            tifEncoderParameterCompression = New System.Drawing.Imaging.EncoderParameter(tifEncoderCompression, System.Drawing.Imaging.EncoderValue.CompressionRle)
            tifEncoderParameterLastFrame = New System.Drawing.Imaging.EncoderParameter(tifEncoderSaveFlag, System.Drawing.Imaging.EncoderValue.LastFrame)
            tifEncoderParameter24BPP = New System.Drawing.Imaging.EncoderParameter(tifEncoderColorDepth, CType(24, Int64))
            tifEncoderParameter1BPP = New System.Drawing.Imaging.EncoderParameter(tifEncoderColorDepth, CType(8, Int64))

            ' //  defines EncoderParameters (coherent parameters) and sets the first encoder parameter
            tifEncoderParametersPage1 = New System.Drawing.Imaging.EncoderParameters(1)
            tifEncoderParametersPage1.Param(0) = tifEncoderParameterMultiFrame
            tifEncoderParametersPageX = New System.Drawing.Imaging.EncoderParameters(1)
            tifEncoderParametersPageX.Param(0) = tifEncoderParameterFrameDimensionPage
            tifEncoderParametersPageLast = New System.Drawing.Imaging.EncoderParameters(1)
            tifEncoderParametersPageLast.Param(0) = tifEncoderParameterFlush

            encoderAssigned = True
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ' Logs the message to the console and rethrows, so the caller sees the failure.
            Throw ex
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Applies the chosen font colour to the current selection, but only if that selection is a
    ''' text object. Other object types still get a beginUpdate/endUpdate pair with no change.
    ''' </summary>
    Private Sub clrFont_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clrFont.EditValueChanged
        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If objpdf Is Nothing = False Then
                AxVSPDFEdit1.beginUpdate()
                If TypeOf objpdf Is VSPDFEditorX.VSPDFTextObj Then
                    Dim objtext As VSPDFEditorX.VSPDFTextObj
                    objtext = objpdf
                    objtext.fillColor = ColorToUInteger(clrFont.EditValue)
                End If
                AxVSPDFEdit1.endUpdate()
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Leaves edit mode without keeping changes. It reverses cmdEditProfile by hiding the save and
    ''' cancel buttons and the lookup, then restores the caption that cmdEditProfile cleared.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ProfileProperties1.Cancel_prop()
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If ProfileProperties1.dtProp.Rows.Count > 0 Then
                ' The ampersand is doubled so a name that contains "&" shows it as text and not as
                ' a mnemonic marker. The caption is only set when the profile table has a row.
                ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Both branches clear btnShowDoc. The whole dock panel is hidden only when the profile view is
    ''' also hidden.
    ''' </summary>
    Private Sub DocNotesWindow_ControlClosed() Handles DocNotesWindow.ControlClosed
        ' this event handles the x in notes
        SplitterControl1.Visible = False
        If DocNotesWindow.Visible = False And ProfileWindow.Visible = False Then
            dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
            btnShowDoc.Checked = False
            btnShowProfile.Checked = False
        Else
            btnShowDoc.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Hides the profile view. If the notes view is still shown, it takes over the whole panel.
    ''' </summary>
    Private Sub cmdCloseProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseProfile.Click
        Try
            ProfileWindow.Visible = False
            btnShowProfile.Checked = False
            If DocNotesWindow.Visible = True Then
                DocNotesWindow.Dock = DockStyle.Fill
            End If

            ' ProfileWindow was hidden just above, so this test passes exactly when the notes view
            ' is hidden too.
            If DocNotesWindow.Visible = False And ProfileWindow.Visible = False Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                btnShowProfile.Checked = False
                btnShowDoc.Checked = False
            End If
            SplitterControl1.Visible = False
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the profile and leaves edit mode the same way the cancel handler does.
    ''' </summary>
    Private Sub btnSaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        Try
            ProfileProperties1.save_Property()
            ProfileProperties1.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfileProperties1.Show_lkpProfile = False
            If ProfileProperties1.dtProp.Rows.Count > 0 Then
                ProfileWindow.Text = "Document Profile: " & Replace(ProfileProperties1.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
            End If

            ' The main window's right-hand profile panel is reloaded only if its focused row is
            ' this document. If that cell value is Nothing, ToString throws and the Catch below
            ' logs it.
            If objMain.gvActiveView.GetFocusedRowCellValue("Path").ToString = strFullParentIDPath Then
                objMain.ProfPropRightPanel.clear_lkpProfile()
                objMain.ProfPropRightPanel.GetLookupData(System.IO.Path.GetFileName(strFullParentIDPath), True)
                objMain.ProfPropRightPanel.AllowEdit = False
                objMain.cmdEditProfile.Image = My.Resources.editProfile
                objMain.cmdEditProfile.ToolTip = "Edit Profile"
                objMain.ProfPropRightPanel.Show_lkpProfile = False
                If objMain.ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                    objMain.grpProfile.Text = "Profile: " & Replace(objMain.ProfPropRightPanel.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
                End If
                objMain.ProfPropRightPanel.RightPanelProfile = True
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the panel whenever the profile view turns on. When the notes are also on, they move to
    ''' the bottom with the splitter between them. When the profile turns off, the notes fill the
    ''' panel, or the panel hides if the notes are off too.
    ''' </summary>
    Private Sub btnShowProfile_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowProfile.CheckedChanged
        Try
            If btnShowProfile.Checked Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                If btnShowDoc.Checked Then
                    DocNotesWindow.Dock = DockStyle.Bottom
                    SplitterControl1.Visible = True
                Else
                    SplitterControl1.Visible = False
                End If
                ProfileWindow.Visible = True
            Else
                If btnShowDoc.Checked Then
                    DocNotesWindow.Dock = DockStyle.Fill
                    SplitterControl1.Visible = False
                Else
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If
                ProfileWindow.Visible = False

            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors btnShowProfile_CheckedChanged for the notes view. The notes dock at the bottom only
    ''' when the profile is also shown, and the panel hides only when neither toggle is checked.
    ''' </summary>
    Private Sub btnShowDoc_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowDoc.CheckedChanged
        Try
            If btnShowDoc.Checked Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                DocNotesWindow.Visible = True
                If btnShowProfile.Checked = True Then
                    SplitterControl1.Visible = True
                    DocNotesWindow.Dock = DockStyle.Bottom
                Else
                    SplitterControl1.Visible = False
                    DocNotesWindow.Dock = DockStyle.Fill
                End If
            Else
                DocNotesWindow.Visible = False
                SplitterControl1.Visible = False
                If Not btnShowProfile.Checked Then
                    dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                End If
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Closing the dock panel clears both toggles, so the buttons match the closed panel.
    ''' </summary>
    Private Sub dcProfileProp_ClosedPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles dcProfileProp.ClosedPanel
        Try
            btnShowDoc.Checked = False
            btnShowProfile.Checked = False
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode. The caption stays empty until save or cancel restores it from the first
    ''' row of the profile table.
    ''' </summary>
    Private Sub cmdEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProfile.Click
        Try
            ProfileProperties1.Show_lkpProfile = True
            ProfileProperties1.AllowEdit = True
            btnSaveProfile.Visible = True
            btnCancel.Visible = True
            ProfileWindow.Text = ""
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the edited notes into the main window's notes view, but only while the main grid's
    ''' focused row is this document.
    ''' </summary>
    Private Sub DocNotesWindow_NoteChanged() Handles DocNotesWindow.NoteChanged
        Try
            If objMain.gvActiveView.GetFocusedRowCellValue("Path").ToString = strFullParentIDPath Then
                objMain.DocNoteWindow.Notes = DocNotesWindow.Notes
            End If
        Catch ex As Exception
            GalbeRio.ModMain.WriteLog(ex.ToString)
            If GalbeRio.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
