' Loads a saved scan profile into the scanning form's controls and shows stored separator choices
' in readable form. When either profile lookup changes, its handler finds the chosen row by
' primary key and passes it to SetScannerSettings with a "Batch" or "Simple" mode.
' SetScannerSettings fills the mode-specific combos, the shared check boxes and spinners, and the
' form-level naming fields (prefix, text, suffix, date format, counter and format pattern) that
' setFileName reads to build a preview. DecodeBarcd and DecodeADR turn stored separator option
' strings into comma-separated labels for the batch separator text box. The other handlers switch
' the dock panels to file details, show or hide viewer navigation buttons, and arm yellow
' highlighting in the image viewer.
Imports System.Data.OleDb
Imports GdPicture
Imports DocsvaultEditor
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports ZenvaVan.firstFloor
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copies one profile row onto the form. An empty Mode or a Nothing row returns at once, and a
    ''' Mode other than "Batch" or "Simple" leaves blnset False, so nothing is applied. Any
    ''' exception is logged and shown only when show_error is set. Controls assigned before the
    ''' failing line keep their new values, so a bad column can leave the form partly updated.
    ''' </summary>
    Private Sub SetScannerSettings(ByVal Mode As String, ByVal drw As DataRow)
        Dim blnset As Boolean = False
        Try
            If Mode = "" Then Exit Sub
            If drw Is Nothing Then Exit Sub
            ' Batch mode writes the cmbBat* combos and the batch name and separator boxes. Simple
            ' mode writes its own combos and txtSimFlNm. The skip-blank, deskew and duplex check
            ' boxes are shared by both modes.
            If Mode = "Batch" Then
                blnset = True
                Me.cmbBatscanmode.SelectedItem = drw("ScanMode")
                Me.cmbBatQuality.SelectedItem = drw("Quality")
                Me.cmbBatPaperSize.SelectedItem = drw("PaperSize")
                Me.cmbBatFileFormat.SelectedItem = drw("FileFormat")
                ' The feeder choice has no control of its own here and is kept only in blnfeeder.
                If drw("Feeder") = 1 Then
                    blnfeeder = True
                Else
                    blnfeeder = False
                End If
                ' "-1" turns blank-page skipping off and leaves spnBlnkPg at its previous value;
                ' any other value both turns skipping on and becomes the spinner's threshold.
                If drw("SkipBlankPageThresh") = "-1" Then
                    Me.chkSkpBlnkPg.Checked = False
                Else
                    Me.chkSkpBlnkPg.Checked = True
                    Me.spnBlnkPg.EditValue = drw("SkipBlankPageThresh")
                End If
                If drw("AutoDeskew") = "1" Then
                    Me.chkAutoDeskew.Checked = True
                Else
                    chkAutoDeskew.Checked = False
                End If
                If drw("DuplexScanning") = "1" Then
                    Me.chkDplx.Checked = True
                Else
                    Me.chkDplx.Checked = False
                End If

                ' Codes 0 to 3 pick the base separator label, and -1 clears both intFlSepr and the
                ' text. Any other code is still stored in intFlSepr but leaves the text box as it
                ' was.
                If drw("File_Septr") <> -1 Then
                    intFlSepr = drw("File_Septr")
                    If intFlSepr = 0 Then
                        txtBatFlSep.Text = "Blank Sheet"
                    ElseIf intFlSepr = 1 Then
                        txtBatFlSep.Text = "No of pages"
                    ElseIf intFlSepr = 2 Then
                        txtBatFlSep.Text = "Barcode"
                    ElseIf intFlSepr = 3 Then
                        txtBatFlSep.Text = "ADR"
                    End If
                Else
                    intFlSepr = -1
                    txtBatFlSep.Text = ""
                End If
                ' This second pass adds the Option detail to the label chosen above. Code 0
                ' replaces the text, so Option "95" gives "Blank Sheet with 95% or more blank
                ' pixels". Code 1 appends the option directly to "No of pages". Codes 2 and 3
                ' append the decoded barcode or ADR names after a space. The tooltip copies the
                ' text so long values can still be read.
                If drw("File_Septr") <> -1 Then
                    strFlSepOption = drw("Option")
                    If drw("File_Septr") = 0 Then
                        txtBatFlSep.Text = "Blank Sheet with " & strFlSepOption & "% or more blank pixels"
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                    If drw("File_Septr") = 1 Then
                        txtBatFlSep.Text = "No of pages" & strFlSepOption
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If

                    If drw("File_Septr") = 2 Then
                        txtBatFlSep.Text = txtBatFlSep.Text & " " & DecodeBarcd(strFlSepOption)
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                    If drw("File_Septr") = 3 Then
                        txtBatFlSep.Text = txtBatFlSep.Text & " " & DecodeADR(strFlSepOption)
                        txtBatFlSep.ToolTip = txtBatFlSep.Text
                    End If
                Else
                    ' -999 is kept in strFlSepOption when the profile has no separator.
                    strFlSepOption = -999
                End If

                ' Def_File_Name holds "-1", "0", or a "<"-delimited value whose first four fields
                ' are prefix code, fixed text, suffix code and date format. For example,
                ' "1<Invoice<2<dd" gives iprefix 1, strFLNMText "Invoice" and isuffix 2. A value
                ' with fewer than four fields throws on indexing, and the error goes to the Catch
                ' block.
                If drw("Def_File_Name") <> "-1" AndAlso drw("Def_File_Name") <> "0" Then
                    Dim valarray() As String
                    Dim str As String = drw("Def_File_Name").ToString
                    valarray = str.Split(New Char() {"<"c})
                    blncustomname = True
                    iprefix = valarray(0)
                    strFLNMText = valarray(1)
                    isuffix = valarray(2)
                    idateformat = valarray(3)
                    strDefFileNm = drw("Def_File_Name")
                    iflnmcntr = (drw("File_Name_Counter"))
                    ' An underscore follows the prefix placeholder only when the prefix code is
                    ' above 0, and one precedes the suffix placeholder only when the suffix code
                    ' is not -1. So 1 and 2 give "{0}_Invoice_{1}", while 0 and -1 give
                    ' "{0}Invoice{1}". A negative prefix matches no branch, so strDefFileNm keeps
                    ' the raw stored string.
                    If iprefix > 0 AndAlso isuffix <> -1 Then
                        strDefFileNm = "{0}_" & strFLNMText & "_{1}"
                    ElseIf iprefix = 0 AndAlso isuffix <> -1 Then
                        strDefFileNm = "{0}" & strFLNMText & "_{1}"
                    ElseIf isuffix = -1 AndAlso iprefix > 0 Then
                        strDefFileNm = "{0}_" & strFLNMText & "{1}"
                    ElseIf iprefix = 0 AndAlso isuffix = -1 Then
                        strDefFileNm = "{0}" & strFLNMText & "{1}"

                    End If

                    ' setFileName builds the preview from the fields set above, so it must run
                    ' only after all of them, including the counter, have been assigned.
                    Me.txtBatAutoName.Text = setFileName()
                    Me.txtBatAutoName.ToolTip = Me.txtBatAutoName.Text
                ElseIf drw("Def_File_Name") = "0" Then
                    strDefFileNm = "Document"
                    iflnmcntr = 1
                    blncustomname = False
                    Me.txtBatAutoName.Text = "Document-0001, Document-0002, ..."
                    Me.txtBatAutoName.ToolTip = Me.txtBatAutoName.Text
                Else
                    Me.txtBatAutoName.Text = ""
                    strDefFileNm = "Document"
                    iflnmcntr = 1
                    Me.txtBatAutoName.ToolTip = Me.txtBatAutoName.Text
                    blncustomname = False
                End If
            ElseIf Mode = "Simple" Then
                blnset = True
                Me.cmbScanMode.SelectedItem = drw("ScanMode")
                Me.cmbQuality.SelectedItem = drw("Quality")
                Me.cmbPaperSize.SelectedItem = drw("PaperSize")
                Me.cmbFileFormat.SelectedItem = drw("FileFormat")
                If drw("Feeder") = 1 Then
                    blnfeeder = True
                Else
                    blnfeeder = False
                End If
                If drw("SkipBlankPageThresh") = "-1" Then
                    Me.chkSkpBlnkPg.Checked = False
                Else
                    Me.chkSkpBlnkPg.Checked = True
                    Me.spnBlnkPg.EditValue = drw("SkipBlankPageThresh")
                End If
                If drw("AutoDeskew") = "1" Then
                    Me.chkAutoDeskew.Checked = True
                Else
                    chkAutoDeskew.Checked = False
                End If
                If drw("DuplexScanning") = "1" Then
                    Me.chkDplx.Checked = True
                Else
                    Me.chkDplx.Checked = False
                End If


                ' While blnApndFlg is True, the simple-mode name fields, pattern and preview keep
                ' their current values when the profile changes.
                If blnApndFlg = False Then
                    If drw("Def_File_Name") <> "-1" AndAlso drw("Def_File_Name") <> "0" Then
                        Dim valarray() As String
                        Dim str As String = drw("Def_File_Name").ToString
                        valarray = str.Split(New Char() {"<"c})
                        blncustomname = True
                        iprefix = valarray(0)
                        strFLNMText = valarray(1)
                        isuffix = valarray(2)
                        idateformat = valarray(3)
                        strDefFileNm = drw("Def_File_Name")
                        iflnmcntr = (drw("File_Name_Counter"))
                        If iprefix > 0 AndAlso isuffix <> -1 Then
                            strDefFileNm = "{0}_" & strFLNMText & "_{1}"
                        ElseIf iprefix = 0 AndAlso isuffix <> -1 Then
                            strDefFileNm = "{0}" & strFLNMText & "_{1}"
                        ElseIf isuffix = -1 AndAlso iprefix > 0 Then
                            strDefFileNm = "{0}_" & strFLNMText & "{1}"
                        ElseIf iprefix = 0 AndAlso isuffix = -1 Then
                            strDefFileNm = "{0}" & strFLNMText & "{1}"

                        End If

                        Me.txtSimFlNm.Text = setFileName()
                        Me.txtSimFlNm.ToolTip = Me.txtSimFlNm.Text
                    ElseIf drw("Def_File_Name") = "0" Then
                        strDefFileNm = "Document"
                        iflnmcntr = 1
                        ' Simple mode previews only the first default name, not a series.
                        Me.txtSimFlNm.Text = "Document-1"
                        Me.txtSimFlNm.ToolTip = "Document-1"
                        blncustomname = False
                    Else
                        Me.txtSimFlNm.Text = "Document"
                        strDefFileNm = "Document"
                        iflnmcntr = 1
                        Me.txtSimFlNm.ToolTip = Me.txtSimFlNm.Text
                        blncustomname = False
                    End If
                End If

            End If

            ' These settings apply to both modes. A -1 in threshold, brightness or contrast sets
            ' its spinner to 0 instead of the stored value.
            If blnset = True Then
            If drw("Threshold") <> -1 Then
                Me.spnThres.EditValue = drw("Threshold")
            Else
                Me.spnThres.EditValue = 0
            End If
            If drw("Brightness") <> -1 Then
                Me.spnBrig.EditValue = drw("Brightness")
            Else
                Me.spnBrig.EditValue = 0
            End If
            If drw("Contrast") <> -1 Then
                Me.spnContrast.EditValue = drw("Contrast")
            Else
                Me.spnContrast.EditValue = 0
            End If
            If drw("Prog_Indicator") = "1" Then
                Me.chkHdIndi.Checked = True
            Else
                Me.chkHdIndi.Checked = False
            End If
            If drw("Negate") = "1" Then
                Me.chkNeg.Checked = True
            Else
                Me.chkNeg.Checked = False
            End If
            ' The OCR box is checked only when the column equals OCR.Scan; every other stored
            ' value unchecks it.
            If drw("OCR") = OCR.Scan Then
                Me.chkOCR.Checked = True
            Else
                Me.chkOCR.Checked = False
            End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both profile lookups. The sender's control name decides which lookup's value is
    ''' searched for and which mode is applied. Rows.Find searches on the settings table's primary
    ''' key, and when no row matches it returns Nothing, so SetScannerSettings leaves the form
    ''' unchanged.
    ''' </summary>
    Private Sub lkpBatScanSettings_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkpBatScanSettings.EditValueChanged, lkpSimScanSettings.EditValueChanged
        Dim blnset As Boolean = False
        Try
            Dim drw As DataRow
            If DirectCast(sender, DevExpress.XtraEditors.LookUpEdit).Name = "lkpBatScanSettings" Then
                drw = dsScan_Setting.Tables(0).Rows.Find(lkpBatScanSettings.EditValue)
                SetScannerSettings("Batch", drw)

            ElseIf DirectCast(sender, DevExpress.XtraEditors.LookUpEdit).Name = "lkpSimScanSettings" Then
                drw = dsScan_Setting.Tables(0).Rows.Find(lkpSimScanSettings.EditValue)
                SetScannerSettings("Simple", drw)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Accepts either "ids&lt;percent" or just "ids", where ids is a comma list. The percent after
    ''' "&lt;" is stored in the form-level ADRPercent, and 80 is used when there is none. For
    ''' example, "3,5&lt;90" sets ADRPercent to 90 and returns the DI_02 values of the dtADR rows
    ''' whose DI_01 is 3 or 5, joined by commas.
    ''' </summary>
    Private Function DecodeADR(ByVal str As String) As String
        Try


            Dim strarr() As String
            Dim valarray() As String
            Dim strval As String = ""
            If str.Contains("<") Then

                valarray = str.Split(New Char() {"<"c})
                strarr = (valarray(0)).Split(New Char() {","c})
                ' Only the first two "<" fields are read; any further fields are ignored.
                ADRPercent = (valarray(1))
            Else
                strarr = str.Split(New Char() {","c})
                ADRPercent = 80
            End If
            ' Each id is converted with CInt and matched against every dtADR row. An id with no
            ' matching row adds nothing, and one matching several rows adds each in table order. A
            ' non-numeric id throws, so the error is logged and the function's default return
            ' value is returned.
            For Each lb As String In strarr
                For Each sdr In (From cc As DataRow In dtADR
                                Where CInt(cc("DI_01")) = CInt(lb)
                                Select cc("DI_02"))
                    If strval = "" Then
                        strval = sdr
                    Else
                        strval = strval & "," & sdr
                    End If
                Next
            Next

            DecodeADR = strval
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Turns a comma list of numeric barcode codes into comma-joined display names. Each entry is
    ''' trimmed and compared against the fixed codes below, so "32, 4096" becomes "Code 39,Code
    ''' 128". Codes not in the list add nothing, and the output follows the input order.
    ''' </summary>
    Private Function DecodeBarcd(ByVal str As String) As String
        Try


            Dim strarr() As String
            Dim strval As String
            If str IsNot Nothing Then
                strarr = str.Split(New Char() {","c})
                For Each lb As String In strarr
                    ' The trimmed text is converted to a number for each comparison, so an entry
                    ' that is not numeric throws and ends decoding in the Catch block.
                    If (lb.Trim) = 32 Then
                        If strval = "" Then
                            strval = "Code 39"
                        Else
                            strval = strval & "," & "Code 39"
                        End If
                    ElseIf (lb.Trim) = 16384 Then
                        If strval = "" Then
                            strval = "Code 93"
                        Else
                            strval = strval & "," & "Code 93"
                        End If
                    ElseIf (lb.Trim) = 1 Then
                        If strval = "" Then
                            strval = "Industrial 2 of 5"
                        Else
                            strval = strval & "," & "Industrial 2 of 5"
                        End If
                    ElseIf (lb.Trim) = 2 Then
                        If strval = "" Then
                            strval = "Inverted 2 of 5"
                        Else
                            strval = strval & "," & "Inverted 2 of 5"
                        End If
                    ElseIf (lb.Trim) = 4 Then
                        If strval = "" Then
                            strval = "Interleaved 2 of 5"
                        Else
                            strval = strval & "," & "Interleaved 2 of 5"
                        End If
                    ElseIf (lb.Trim) = 16 Then
                        If strval = "" Then
                            strval = "Matrix 2 of 5"
                        Else
                            strval = strval & "," & "Matrix 2 of 5"
                        End If
                    ElseIf (lb.Trim) = 64 Then
                        If strval = "" Then
                            strval = "Codeabar"
                        Else
                            strval = strval & "," & "Codeabar"
                        End If
                    ElseIf (lb.Trim) = 128 Then
                        If strval = "" Then
                            strval = "Bcd Matrix"
                        Else
                            strval = strval & "," & "Bcd Matrix"
                        End If
                    ElseIf (lb.Trim) = 256 Then
                        If strval = "" Then
                            strval = "DataLogic 2 of 5"
                        Else
                            strval = strval & "," & "DataLogic 2 of 5"
                        End If
                    ElseIf (lb.Trim) = 4096 Then
                        If strval = "" Then
                            strval = "Code 128"
                        Else
                            strval = strval & "," & "Code 128"
                        End If
                    ElseIf (lb.Trim) = 131072 Then
                        If strval = "" Then
                            strval = "EAN 8"
                        Else
                            strval = strval & "," & "EAN 8"
                        End If
                    ElseIf (lb.Trim) = 32768 Then
                        If strval = "" Then
                            strval = "EAN 13"
                        Else
                            strval = strval & "," & "EAN 13"
                        End If
                    ElseIf (lb.Trim) = 8192 Then
                        If strval = "" Then
                            strval = "EAN 128"
                        Else
                            strval = strval & "," & "EAN 128"
                        End If
                    ElseIf (lb.Trim) = 65536 Then
                        If strval = "" Then
                            strval = "UPC Version A"
                        Else
                            strval = strval & "," & "UPC Version A"
                        End If
                    ElseIf (lb.Trim) = 262144 Then
                        If strval = "" Then
                            strval = "UPC Version E"
                        Else
                            strval = strval & "," & "UPC Version E"
                        End If
                    ElseIf (lb.Trim) = 1048576 Then
                        If strval = "" Then
                            strval = "ADD 2"
                        Else
                            strval = strval & "," & "ADD 2"
                        End If
                    ElseIf (lb.Trim) = 524288 Then
                        If strval = "" Then
                            strval = "ADD 5"
                        Else
                            strval = strval & "," & "ADD 5"
                        End If
                    End If
                Next
            End If
            DecodeBarcd = strval
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The dock panels are swapped before blnscanProf is checked, so they change even when the
    ''' method exits early. When a profile is active, pending changes in Master are accepted, and
    ''' the profile is re-read only if the viewer's focused document is the first Master row.
    ''' </summary>
    Private Sub btnFileDocs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFileDocs.Click
        Try


            DockPanel1.Visibility = Docking.DockVisibility.Hidden
            DockPanel2.Visibility = Docking.DockVisibility.Visible
            If blnscanProf Then
                dsscan.Tables("Master").AcceptChanges()
                Dim drview As DataRow = dvScan.GetFocusedDocInfo
                If drview IsNot Nothing Then
                    ' Only the first Master row is compared, so focusing any other document leaves
                    ' the batch description, name, folder and section as they were.
                    If drview("Docid") = dsscan.Tables("Master").Rows(0)("Docid") Then
                        ' blnupdating stays raised while the batch controls and tree focus are
                        ' reset from the profile, and is lowered once they are done.
                        blnupdating = True
                        Dim drw As DataRow = dsscan.Tables("Master").Rows(0)
                        profpropbat.getFileDetailsprofiledata(drw("DocId"))
                        Me.txtBatDesc.Text = profpropbat.Desc
                        Me.txtBatName.Text = profpropbat.FileName
                        setTreeFocusNode(profpropbat.FolderPath)
                        Me.lkpBatSection.EditValue = profpropbat.Sectionid
                        blnupdating = False
                    End If
                End If
            Else
                Exit Sub
            End If

            ' Page view is swapped for thumbnail view only when page view was on; otherwise the
            ' view choice is left alone.
            If tbtnPageView.Checked = True Then
                tbtnPageView.Checked = False
                tbtnThumbnail.Checked = True
            End If
            ' After the ribbon is switched to its state 1, the viewer is made read-only while file
            ' details are shown.
            enable_disable_Ribbon(1)
            dvScan.SetReadOnly = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends an F4 keystroke to whichever control currently has keyboard focus.
    ''' </summary>
    Private Sub SimpleButton1_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try


            SendKeys.Send("{F4}")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An argument of 0 hides the pan, zoom and area-selection buttons; any other value shows all
    ''' three.
    ''' </summary>
    Private Sub visible_invisible_navigationbar(ByVal i As Integer)
        Try


            If i = 0 Then
                tbtnpan.Visibility = BarItemVisibility.Never
                tbtnZoom.Visibility = BarItemVisibility.Never
                tbtnAreaSelection.Visibility = BarItemVisibility.Never
            Else
                tbtnpan.Visibility = BarItemVisibility.Always
                tbtnZoom.Visibility = BarItemVisibility.Always
                tbtnAreaSelection.Visibility = BarItemVisibility.Always
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Sets up yellow highlighting. The colour uses alpha 100 out of 255 so the page stays visible
    ''' underneath.
    ''' </summary>
    Private Sub popyellow_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popyellow.ItemClick
        Try
            Dim yellow As Color = Drawing.Color.Yellow
            clr = Color.FromArgb(100, yellow.R, yellow.G, yellow.B)
            ' On a bitonal image the user is asked to confirm first. Answering No returns before
            ' the highlight and stamp flags, the button glyph or the viewer mode are changed,
            ' although clr has already been set to yellow.
            If oGdPictureImaging.IsBitonal(Main_image_id) Then
                If XtraMessageBox.Show("Highlighting " & Message("A237"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Exit Sub

                End If

            End If
            ' Turns highlighting on and stamping off, then puts the viewer in area-selection mode
            ' so the highlight is drawn as a dragged rectangle.
            blnhighlight = True
            blnstamp = False
            tbtnHighlight.LargeGlyph = My.Resources.Resources.highlight_yellow
            GdViewer1.MouseMode = ViewerMouseMode.MouseModeAreaSelection

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
