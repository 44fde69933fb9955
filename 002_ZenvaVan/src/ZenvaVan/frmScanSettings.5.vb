' Loads a saved scan profile row into the settings form, decodes its stored file-name pattern into
' the prefix, text, suffix and date-format editors, and checks that pattern before it is used. The
' lookup handler and setProfileSettings both fill the same controls from a DataRow, store the row
' in drLkpup, and keep blnscansetting_loaded False until the load finishes, so an exception leaves
' it False. validateCustomName relies on isIncremental, and Enable_Disable_cmbdate_SpnAutoNum
' keeps the date and counter editors in step with the prefix and suffix choices. Each method logs
' exceptions through WriteLog and shows them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmScanSettings
    Inherits XtraForm

    ''' <summary>
    ''' Prefix indices are one higher than suffix indices for the same choice: prefix 1 and suffix 0
    ''' both turn on the date format, and prefix 2 and suffix 1 both turn on the counter. Either
    ''' side alone is enough to enable the editor and its label.
    ''' </summary>
    Private Sub Enable_Disable_cmbdate_SpnAutoNum()
        Try
            If cmbPrefix.SelectedIndex = 1 Then
                cmbDateFormat.Enabled = True

                ' When the date editor is switched on with nothing selected, the first format is
                ' chosen, so a date part always has a format.
                If cmbDateFormat.SelectedIndex = -1 Then
                    cmbDateFormat.SelectedIndex = 0
                End If

                lblDatefrmt.Enabled = True
            Else
                If cmbSuffix.SelectedIndex = 0 Then
                    cmbDateFormat.Enabled = True

                    If cmbDateFormat.SelectedIndex = -1 Then
                        cmbDateFormat.SelectedIndex = 0
                    End If

                    lblDatefrmt.Enabled = True
                Else
                    ' When neither side uses a date, the selection is cleared as well as disabled,
                    ' so no old format stays in the pattern.
                    cmbDateFormat.Enabled = False
                    cmbDateFormat.SelectedIndex = -1
                    lblDatefrmt.Enabled = False
                End If
            End If
            ' The counter is checked separately from the date, so a date on one side and a counter
            ' on the other leaves both editors enabled.
            If cmbPrefix.SelectedIndex = 2 Then
                spnAutoIncr.Enabled = True
                lblCntrVal.Enabled = True
            Else
                If cmbSuffix.SelectedIndex = 1 Then
                    spnAutoIncr.Enabled = True
                    lblCntrVal.Enabled = True
                Else
                    spnAutoIncr.Enabled = False
                    lblCntrVal.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged and optionally shown; the controls keep whatever state they
            ' reached before the exception.
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Position 0 means the prefix and 1 the suffix, as the suffix branch's own comment says.
    ''' Returns True when that side is the counter, or is the date with a format index above 3.
    ''' Example: prefix 1 with date format 5 gives True, but with date format 2 gives False. Prefix
    ''' 0, suffix 2 and unselected (-1) all give False.
    ''' </summary>
    Private Function isIncremental(position As Integer) As Boolean

        ' Set before the Try, so an exception returns False.
        isIncremental = False
        Try
            If position = 0 Then

                If cmbPrefix.SelectedIndex = 2 Then
                    isIncremental = True
                ElseIf cmbPrefix.SelectedIndex = 1 Then
                    If cmbDateFormat.SelectedIndex > 3 Then
                        isIncremental = True
                    Else
                        isIncremental = False
                    End If
                ElseIf cmbPrefix.SelectedIndex = 0 Then
                    isIncremental = False

                End If
            ElseIf position = 1 Then                             'if position=suffix

                If cmbSuffix.SelectedIndex = 1 Then
                    isIncremental = True
                ElseIf cmbSuffix.SelectedIndex = 0 Then
                    If cmbDateFormat.SelectedIndex > 3 Then
                        isIncremental = True
                    Else
                        isIncremental = False
                    End If
                Else
                    isIncremental = False

                End If

            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If True = show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs only while editing and after the form has loaded. The checks run in a fixed order and
    ''' the first failure stops the rest through Exit Try, leaving blncustomfilename True. When
    ''' blnshowMsgbox is True a message box is shown. Otherwise the error label, its tooltip and a
    ''' red preview mark the problem inline. Each check that passes resets these, so a pattern
    ''' counts as valid only after the last check.
    ''' </summary>
    Private Sub validateCustomName(Optional blnshowMsgbox As Boolean = False)
        Try

            Dim intPrefix As Integer
            Dim intSuffix As Integer

            If blnedit = True Then

                intPrefix = cmbPrefix.SelectedIndex

                intSuffix = cmbSuffix.SelectedIndex

                If blnformloaded Then
                    ' Because prefix indices run one ahead of suffix indices, equal choices differ
                    ' by one. Example: prefix 2 and suffix 1 are both the counter, and 2 - 1 = 1,
                    ' so the pattern is rejected.
                    If (intPrefix - 1 = intSuffix) Then         'Prefix and suffix cannot be same. In such a case,prefix-1 = suffix    
                        If blnshowMsgbox = True Then
                            XtraMessageBox.Show(Me, Message("A298"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            lblError.Visible = True
                            lblError.ToolTip = "Invalid combination. Both Prefix and Suffix cannot be same."
                            txtFlNmPreview.ForeColor = Color.Red
                        End If
                        ' True marks the pattern as invalid. It is cleared again only when every
                        ' check passes.
                        blncustomfilename = True
                        Exit Try
                    Else
                        txtFlNmPreview.ForeColor = Color.Black
                        blncustomfilename = False
                        lblError.Visible = False
                    End If


                    ' These are the characters Windows does not allow in file names. Chr(34) is
                    ' the double quote, which cannot be written inside the string list shown to
                    ' the user.
                    If txtFlNmText.Text.Contains("|") OrElse txtFlNmText.Text.Contains("/") OrElse txtFlNmText.Text.Contains("\") OrElse txtFlNmText.Text.Contains(":") OrElse txtFlNmText.Text.Contains("?") OrElse txtFlNmText.Text.Contains("*") OrElse txtFlNmText.Text.Contains("<") OrElse txtFlNmText.Text.Contains(">") OrElse txtFlNmText.Text.Contains(Chr(34)) Then
                        If blnshowMsgbox = True Then
                            XtraMessageBox.Show(Me, Message("A305") & "/\"":*?<>|", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            lblError.Visible = True
                            lblError.ToolTip = "Invalid  file name. A filename cannot contain- /\"":*?<>|"
                            txtFlNmPreview.ForeColor = Color.Red
                        End If
                        blncustomfilename = True
                        Exit Try
                    Else
                        txtFlNmPreview.ForeColor = Color.Black
                        blncustomfilename = False
                        lblError.Visible = False
                    End If

                    '' check case if suffix  and  prefix has counter(only one can have it)(negation)
                    If Not isIncremental(0) AndAlso Not isIncremental(1) Then
                        ' At least one side must give each file a different name, either the
                        ' counter or a date format above index 3. A pattern with neither would
                        ' give every scan the same name.
                        If blnshowMsgbox = True Then
                            XtraMessageBox.Show(Me, Message("A257"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            lblError.Visible = True
                            lblError.ToolTip = Message("A257")
                            txtFlNmPreview.ForeColor = Color.Red
                        End If
                        blncustomfilename = True
                        Exit Try
                    Else
                        txtFlNmPreview.ForeColor = Color.Black
                        blncustomfilename = False
                        lblError.Visible = False
                    End If

                    ' The limit is checked on the trimmed preview, not the raw text. A preview of
                    ' 150 or more characters is rejected.
                    If txtFlNmPreview.Text.Trim.Length >= 150 Then
                        If blnshowMsgbox = True Then
                            XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            lblError.Visible = True
                            lblError.ToolTip = Message("A258")
                            txtFlNmPreview.ForeColor = Color.Red
                        End If
                        blncustomfilename = True
                        Exit Try
                    Else
                        ' Reaching this point means every check passed, so the pattern is valid
                        ' and the inline error is hidden.
                        txtFlNmPreview.ForeColor = Color.Black
                        blncustomfilename = False
                        lblError.Visible = False
                    End If
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If True = show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form from the profile chosen in the lookup. If nothing is selected (ItemIndex -1),
    ''' nothing changes. In the stored row, -1 (or "-1") means an option is off.
    ''' </summary>
    Private Sub lkpscansettings_EditValueChanged(sender As Object, e As EventArgs) Handles lkpscansettings.EditValueChanged
        Try

            If lkpscansettings.ItemIndex <> -1 Then


                blnscansetting_loaded = False

                Dim dr As DataRow

                Dim temparr() As String 'seperating filename prefix and suffix
                ' Rows.Find searches by the table's primary key. If no row matches, dr is Nothing,
                ' the first dr.Item call throws into the Catch, and blnscansetting_loaded stays
                ' False.
                dr = dtscanSetting.Rows.Find(lkpscansettings.EditValue)

                drLkpup = dr

                ' The file-name editors are reset first, so values from the previous profile
                ' cannot survive when the new row leaves them unset.
                cmbPrefix.SelectedIndex = -1
                txtFlNmText.Text = ""
                cmbSuffix.SelectedIndex = -1
                cmbDateFormat.SelectedIndex = -1
                spnAutoIncr.EditValue = 0
                txtFlNmPreview.Text = ""

                ' Each combo selects the item that matches the stored cell value. A value not in
                ' its list gives no matching item.
                cmbscanmode.SelectedItem = dr.Item("ScanMode")
                cmbquality.SelectedItem = dr.Item("Quality")
                cmbpapersize.SelectedItem = dr.Item("PaperSize")
                cmbfileformat.SelectedItem = dr.Item("FileFormat")

                ' Feeder 1 maps to the first radio option. Any other value maps to the second.
                If dr.Item("Feeder") = 1 Then
                    rdgFeeder.SelectedIndex = 0
                Else
                    rdgFeeder.SelectedIndex = 1
                End If



                ' When skipping is off, the spin editor is not changed and keeps its earlier
                ' value.
                If dr.Item("SkipBlankPageThresh") = "-1" Then
                    chkSkipBlnkPg.Checked = False
                Else
                    chkSkipBlnkPg.Checked = True
                    spnblnkpg.EditValue = dr.Item("SkipBlankPageThresh")
                End If


                If dr.Item("AutoDeskew") = True Then
                    chkautodeskew.Checked = True
                Else
                    chkautodeskew.Checked = False
                End If

                If dr.Item("DuplexScanning") = True Then
                    chkduplex.Checked = True
                Else
                    chkduplex.Checked = False
                End If

                ' Def_File_Name uses "-1" for automatic naming off and "0" for the default
                ' Document-N names. Any other value holds four "<"-separated fields: prefix index,
                ' text, suffix index and date-format index, each "-1" when unused. Example:
                ' "2<Scan<-1<-1" gives the counter as prefix, the text "Scan", and no suffix or
                ' date. Text containing "<" would shift the fields after it.
                If dr.Item("Def_File_Name") <> "-1" AndAlso dr.Item("Def_File_Name") <> "0" Then
                    ChkAutoFile.Checked = True
                    temparr = dr.Item("Def_File_Name").ToString.Split("<")
                    If temparr(0) <> "-1" Then
                        cmbPrefix.SelectedIndex = CInt(temparr(0))
                    Else
                        cmbPrefix.SelectedIndex = -1
                    End If
                    txtFlNmText.Text = temparr(1)
                    If temparr(2) <> "-1" Then
                        cmbSuffix.SelectedIndex = CInt(temparr(2))
                    Else
                        cmbSuffix.SelectedIndex = -1
                    End If
                    If temparr(3) <> "-1" Then
                        cmbDateFormat.SelectedIndex = CInt(temparr(3))
                    Else
                        cmbDateFormat.SelectedIndex = -1
                    End If
                    strDefFileNm = dr.Item("Def_File_Name")
                ElseIf dr.Item("Def_File_Name") = "0" Then
                    ChkAutoFile.Checked = True
                    strDefFileNm = ""
                    ' No editor is filled for default naming, so the preview shows sample names
                    ' instead.
                    txtFlNmPreview.Text = "Document-1, Document-2, Document-3 ..."
                Else
                    ' Naming is off, so every naming editor and label is disabled and cleared.
                    ChkAutoFile.Checked = False
                    strDefFileNm = ""
                    cmbPrefix.Enabled = False
                    cmbSuffix.Enabled = False
                    txtFlNmText.Enabled = False
                    cmbDateFormat.Enabled = False
                    spnAutoIncr.Enabled = False
                    lblPrefx.Enabled = False
                    lblsuffix.Enabled = False
                    lblText.Enabled = False
                    lblDatefrmt.Enabled = False
                    lblCntrVal.Enabled = False
                    txtFlNmPreview.Text = ""
                    cmbPrefix.SelectedIndex = -1
                    txtFlNmText.Text = ""
                    cmbSuffix.SelectedIndex = -1
                    cmbDateFormat.SelectedIndex = -1
                    spnAutoIncr.EditValue = 0
                End If
                lblError.Visible = False
                txtFlNmPreview.ForeColor = Color.Black

                ' A stored counter is copied to the spin editor and the preview is rebuilt. With
                ' -1 the counter restarts at 1, while the spin editor keeps the 0 set during the
                ' reset.
                If dr.Item("File_Name_Counter") <> -1 Then

                    iflnmcntr = dr.Item("File_Name_Counter")
                    spnAutoIncr.EditValue = iflnmcntr
                    settextpreview()
                Else
                    iflnmcntr = 1
                End If


                If dr.Item("Threshold") <> -1 Then
                    chkThreshold.Checked = True
                    spnthreshold.EditValue = dr.Item("Threshold")
                Else
                    chkThreshold.Checked = False
                    spnthreshold.EditValue = 0
                End If

                ' Brightness and contrast share one check box, and the contrast test runs last, so
                ' it decides the box. Example: brightness 40 with contrast -1 leaves the box
                ' unchecked.
                If dr.Item("Brightness") <> -1 Then
                    chkBrit_Contr.Checked = True
                    spnbrightness.EditValue = dr.Item("Brightness")
                Else
                    chkBrit_Contr.Checked = False
                    spnbrightness.EditValue = 0
                End If

                If dr.Item("Contrast") <> -1 Then
                    chkBrit_Contr.Checked = True
                    spncontrast.EditValue = dr.Item("Contrast")
                Else
                    chkBrit_Contr.Checked = False
                    spncontrast.EditValue = 0
                End If


                ' File_Septr is the index of the chosen separator radio option. Its details are
                ' kept as text in strFlSepOption.
                If dr.Item("File_Septr") <> -1 Then
                    chkfilesep.Checked = True
                    strFlSepOption = dr.Item("Option")
                    rdgFlSep.SelectedIndex = dr.Item("File_Septr")

                    If (blnedit = True) Then
                        If rdgFlSep.SelectedIndex = 0 Then
                            spnBatBlnkPg.Enabled = True
                            spnPgs.Enabled = False
                            popBarcode.Enabled = False
                            popADR.Enabled = False
                        End If
                    End If


                    If rdgFlSep.SelectedIndex = 0 Then
                        If strFlSepOption <> "" Then
                            ' drLkpup is the row just loaded, so this compares the stored
                            ' separator with the index the radio group actually took. The fallback
                            ' of 99 applies only when the two differ.
                            If drLkpup.Item("File_Septr") = rdgFlSep.SelectedIndex Then
                                ' CInt throws on a non-numeric Option, which ends the load in the
                                ' Catch.
                                spnBatBlnkPg.EditValue = CInt(strFlSepOption)
                            Else
                                spnBatBlnkPg.EditValue = 99
                            End If
                        End If
                    End If

                Else
                    chkfilesep.Checked = False
                    intFlSepr = -1
                    ' An index that matches no option leaves no separator selected.
                    rdgFlSep.SelectedIndex = -99
                    strFlSepOption = ""

                End If

                If dr.Item("Prog_Indicator") = True Then
                    chkHdIndi.Checked = True
                Else
                    chkHdIndi.Checked = False
                End If


                If dr.Item("Negate") = True Then
                    chkNeg.Checked = True
                Else
                    chkNeg.Checked = False
                End If


                If dr.Item("OCR") = True Then
                    chkOCR.Checked = True
                Else
                    chkOCR.Checked = False
                End If


                ' Locked is stored as 1. Any other value means unlocked.
                If dr.Item("Locked") = 1 Then
                    chkLocked.Checked = True
                Else
                    chkLocked.Checked = False
                End If

                strownerScan_Setting = dr.Item("Owner").ToString
                ' VB's And binds tighter than Or, so this reads as (locked and owner-or-admin) or
                ' unlocked. Edit follows that rule, but Delete is allowed only to the owner or an
                ' admin. Example: an unlocked profile owned by another user, viewed by a
                ' non-admin, allows Edit but not Delete.
                If (chkLocked.Checked And (MainModule.strUserId = strownerScan_Setting Or MainModule.blnIsAdmin) Or (Not chkLocked.Checked)) Then
                    btnEdit.Enabled = True
                    If MainModule.strUserId = strownerScan_Setting Or MainModule.blnIsAdmin Then
                        btnDelete.Enabled = True
                    Else
                        btnDelete.Enabled = False
                    End If

                Else
                    btnEdit.Enabled = False
                    btnDelete.Enabled = False
                End If
                ' Set only when the whole row loads without an exception.
                blnscansetting_loaded = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads a profile row into the form like the lookup handler, with one difference: the
    ''' threshold, brightness and contrast check boxes are left untouched.
    ''' </summary>
    Private Sub setProfileSettings(ByVal drw As DataRow)
        Try
            ' As in the lookup handler, the flag stays False until the end and remains False if
            ' loading fails.
            blnscansetting_loaded = False

            Dim temparr() As String 'seperating filename prefix and suffix
            drLkpup = drw
            cmbPrefix.SelectedIndex = -1
            txtFlNmText.Text = ""
            cmbSuffix.SelectedIndex = -1
            cmbDateFormat.SelectedIndex = -1
            spnAutoIncr.EditValue = 0
            txtFlNmPreview.Text = ""

            cmbscanmode.SelectedItem = drw.Item("ScanMode")
            cmbquality.SelectedItem = drw.Item("Quality")
            cmbpapersize.SelectedItem = drw.Item("PaperSize")
            cmbfileformat.SelectedItem = drw.Item("FileFormat")

            If drw.Item("Feeder") = 1 Then
                rdgFeeder.SelectedIndex = 0
            Else
                rdgFeeder.SelectedIndex = 1
            End If

            If drw.Item("SkipBlankPageThresh") = "-1" Then
                chkSkipBlnkPg.Checked = False
            Else
                chkSkipBlnkPg.Checked = True
                spnblnkpg.EditValue = drw.Item("SkipBlankPageThresh")
            End If

            If drw.Item("AutoDeskew") = True Then
                chkautodeskew.Checked = True
            Else
                chkautodeskew.Checked = False
            End If

            If drw.Item("DuplexScanning") = True Then
                chkduplex.Checked = True
            Else
                chkduplex.Checked = False
            End If

            If drw.Item("Def_File_Name") <> "-1" AndAlso drw.Item("Def_File_Name") <> "0" Then
                ChkAutoFile.Checked = True
                temparr = drw.Item("Def_File_Name").ToString.Split("<")
                ' The fields are converted without a "-1" check. CInt("-1") gives -1, which clears
                ' the selection just as the lookup handler does. A non-numeric field throws into
                ' the Catch.
                cmbPrefix.SelectedIndex = CInt(temparr(0))
                txtFlNmText.Text = temparr(1)
                cmbSuffix.SelectedIndex = CInt(temparr(2))
                cmbDateFormat.SelectedIndex = CInt(temparr(3))
                strDefFileNm = drw.Item("Def_File_Name")
            ElseIf drw.Item("Def_File_Name") = "0" Then
                ChkAutoFile.Checked = True
                strDefFileNm = ""
                txtFlNmPreview.Text = "Document-1, Document-2, Document-3 ..."
                ' Unlike the lookup handler, the default-naming case also clears every naming
                ' editor.
                cmbPrefix.SelectedIndex = -1
                txtFlNmText.Text = ""
                cmbSuffix.SelectedIndex = -1
                cmbDateFormat.SelectedIndex = -1
                spnAutoIncr.EditValue = 0
            Else
                ChkAutoFile.Checked = False
                strDefFileNm = ""
                ' When naming is off, the preview panel is moved instead of disabling the naming
                ' editors as the lookup handler does.
                pnlPreview.Location = New Point(4, 143)
                txtFlNmPreview.Text = ""
                cmbPrefix.SelectedIndex = -1
                txtFlNmText.Text = ""
                cmbSuffix.SelectedIndex = -1
                cmbDateFormat.SelectedIndex = -1
                spnAutoIncr.EditValue = 0
            End If

            lblError.Visible = False
            txtFlNmPreview.ForeColor = Color.Black

            If drw.Item("File_Name_Counter") <> -1 Then

                iflnmcntr = drw.Item("File_Name_Counter")
                spnAutoIncr.EditValue = iflnmcntr
                settextpreview()
            Else
                iflnmcntr = 1
            End If


            ' Only the spin values are set here. The check boxes keep their current state.
            If drw.Item("Threshold") <> -1 Then
                spnthreshold.EditValue = drw.Item("Threshold")
            Else
                spnthreshold.EditValue = 0
            End If

            If drw.Item("Brightness") <> -1 Then
                spnbrightness.EditValue = drw.Item("Brightness")
            Else
                spnbrightness.EditValue = 0
            End If

            If drw.Item("Contrast") <> -1 Then
                spncontrast.EditValue = drw.Item("Contrast")
            Else
                spncontrast.EditValue = 0
            End If


            If drw.Item("File_Septr") <> -1 Then
                chkfilesep.Checked = True
                strFlSepOption = drw.Item("Option")
                rdgFlSep.SelectedIndex = drw.Item("File_Septr")

                If (blnedit = True) Then
                    If rdgFlSep.SelectedIndex = 0 Then
                        spnBatBlnkPg.Enabled = True
                        spnPgs.Enabled = False
                        popBarcode.Enabled = False
                        popADR.Enabled = False
                    End If
                End If

                ' Same blank-page option handling as the lookup handler: a stored option is used
                ' when the radio group took the stored index, and 99 otherwise.
                If rdgFlSep.SelectedIndex = 0 Then
                    If strFlSepOption <> "" Then
                        If drLkpup.Item("File_Septr") = rdgFlSep.SelectedIndex Then
                            spnBatBlnkPg.EditValue = CInt(strFlSepOption)
                        Else
                            spnBatBlnkPg.EditValue = 99
                        End If
                    End If

                End If

                'Load Profile with ADR option and click on Edit
                'Component should access and read the separator option according to the value

                If rdgFlSep.SelectedIndex = 3 Then
                    ' For separator index 3, Option holds "<"-separated fields and the second one
                    ' goes into SpnADR. Example: an Option ending "<25" sets 25. An Option with no
                    ' "<" makes Split return one element, so index 1 throws into the Catch.
                    If strFlSepOption <> "" Then
                        If drLkpup.Item("File_Septr") = rdgFlSep.SelectedIndex Then
                            SpnADR.EditValue = CInt(strFlSepOption.Split("<")(1))
                        Else
                            spnBatBlnkPg.EditValue = 80
                        End If
                    End If
                End If

            Else
                ' Unlike the lookup handler, the radio group's selection is not cleared when no
                ' separator is stored.
                chkfilesep.Checked = False
                intFlSepr = -1
                strFlSepOption = ""

            End If

            If drw.Item("Prog_Indicator") = True Then
                chkHdIndi.Checked = True
            Else
                chkHdIndi.Checked = False
            End If


            If drw.Item("Negate") = True Then
                chkNeg.Checked = True
            Else
                chkNeg.Checked = False
            End If


            If drw.Item("OCR") = True Then
                chkOCR.Checked = True
            Else
                chkOCR.Checked = False
            End If


            If drw.Item("Locked") = 1 Then
                chkLocked.Checked = True
            Else
                chkLocked.Checked = False
            End If

            strownerScan_Setting = drw.Item("Owner").ToString
            ' Same Edit and Delete rule as the lookup handler: Edit for unlocked profiles or for
            ' the owner or an admin, Delete only for the owner or an admin.
            If (chkLocked.Checked And (MainModule.strUserId = strownerScan_Setting Or MainModule.blnIsAdmin) Or (Not chkLocked.Checked)) Then
                btnEdit.Enabled = True
                If MainModule.strUserId = strownerScan_Setting Or MainModule.blnIsAdmin Then
                    btnDelete.Enabled = True
                Else
                    btnDelete.Enabled = False
                End If

            Else
                btnEdit.Enabled = False
                btnDelete.Enabled = False
            End If
            ' Reached only when every field loaded without an exception.
            blnscansetting_loaded = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

End Class
End Namespace
