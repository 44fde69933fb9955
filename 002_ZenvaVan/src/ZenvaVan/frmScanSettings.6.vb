' Builds the scan-settings form's file-name preview, fills its option lists, and turns the
' file-separation controls on and off. The separation choice in rdgFlSep decides which input is
' live: a blank-page value, a page count, a barcode picker or an ADR picker. When the form edits a
' saved setting, drLkpup and strFlSepOption hold the stored values, and these are written back
' into the controls only when the stored File_Septr matches the current choice. The barcode type
' list is held as comma-separated display names: setBarcode turns those names into SetBarcodeType
' values, and setDTBarcode sets the check flags in dtBarcode from a stored list.
Imports DVPSDK
Imports DVCOMMLib
Imports GalbeRio
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports Microsoft.Office.Interop
Namespace ZenvaVan
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the current time, formatted by the pattern that matches cmbDateFormat's position.
    ''' Indexes 0 to 3 give a date only, and 4 to 7 add an underscore and a time with dots and an
    ''' AM/PM marker. Any other index, such as -1 when nothing is selected, falls back to the index
    ''' 0 pattern.
    ''' </summary>
    Private Function setdate() As String
        Dim strfname As String
        Try
            ' The case numbers depend on the order of the items in cmbDateFormat, so reordering
            ' that list changes which pattern each entry gives.
            Select Case cmbDateFormat.SelectedIndex
                Case 0
                    strfname = Date.Now.ToString("MM-dd-yy")
                Case 1
                    strfname = Date.Now.ToString("dd-MMM-yy")
                Case 2
                    strfname = Date.Now.ToString("yy-MM-dd")
                Case 3
                    strfname = Date.Now.ToString("MM-dd-yyyy")
                Case 4
                    strfname = Date.Now.ToString("MM-dd-yy_h.mm.ss tt")
                Case 5
                    strfname = Date.Now.ToString("dd-MMM-yy_hh.mm.ss tt")
                Case 6
                    strfname = Date.Now.ToString("yy-MM-dd_h.mm.ss tt")

                Case 7
                    strfname = Date.Now.ToString("MM-dd-yyyy_hh.mm.ss tt")

                Case Else
                    strfname = Date.Now.ToString("MM-dd-yy")
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return strfname
    End Function
    Private Sub settextpreview()
        Dim strpre, strsf As String
        Try


            ' Prefix positions are 0 none, 1 date, 2 counter, 3 user name and 4 machine name. If
            ' no position matches, strpre stays Nothing, and VB string comparison treats that the
            ' same as an empty string in the checks below.
            If cmbPrefix.SelectedIndex = 0 Then
                strpre = ""
            ElseIf cmbPrefix.SelectedIndex = 1 Then
                strpre = setdate()
            ElseIf cmbPrefix.SelectedIndex = 2 Then
                strpre = iflnmcntr
            ElseIf cmbPrefix.SelectedIndex = 3 Then
                strpre = strUserName
            ElseIf cmbPrefix.SelectedIndex = 4 Then
                strpre = System.Environment.MachineName.ToString
            End If
            ' Suffix positions are shifted one place from the prefix list, since there is no
            ' "none" entry: 0 date, 1 counter, 2 user name, 3 machine name.
            If cmbSuffix.SelectedIndex = 0 Then
                strsf = setdate()
            ElseIf cmbSuffix.SelectedIndex = 1 Then
                Dim strnum As String = iflnmcntr.ToString
                Dim num As String
                ' Pads the counter to at least four digits, and longer counters get one extra
                ' leading zero. For example, 7 becomes "0007", 123 becomes "0123" and 12345
                ' becomes "012345".
                If strnum.Length >= 4 Then
                    num = strnum.PadLeft((strnum.Length + 1), "0")
                Else
                    num = strnum.PadLeft(4, "0")
                End If
                strsf = num
            ElseIf cmbSuffix.SelectedIndex = 2 Then
                strsf = strUserName
            ElseIf cmbSuffix.SelectedIndex = 3 Then
                strsf = System.Environment.MachineName.ToString
            End If
            ' Adds an underscore only next to a part that is not empty. For example, with no
            ' prefix, text "Inv" and suffix "0007", the result is "Inv_0007". With prefix "PC1",
            ' text "Inv" and no suffix, the result is "PC1_Inv".
            If strpre <> "" And strsf <> "" Then
                strCustomFlNmFrmt = "{0}_" & txtFlNmText.Text & "_{1}"
            ElseIf strpre = "" And strsf <> "" Then
                strCustomFlNmFrmt = "{0}" & txtFlNmText.Text & "_{1}"
            ElseIf strsf = "" And strpre <> "" Then
                strCustomFlNmFrmt = "{0}_" & txtFlNmText.Text & "{1}"
            ElseIf strpre = "" And strsf = "" Then
                strCustomFlNmFrmt = "{0}" & txtFlNmText.Text & "{1}"
            End If
            ' The format string is also kept in strCustomFlNmFrmt, so the same layout can be
            ' applied again to fresh prefix and suffix values.
            txtFlNmPreview.Text = String.Format(strCustomFlNmFrmt, strpre, strsf)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the format, paper, quality and mode lists and selects the first entry of each. The
    ''' order of the items defines the index values that other handlers test. For example,
    ''' cmbfileformat indexes above 2 are JPEG, BMP and PNG, which chkfilesep_CheckedChanged treats
    ''' as not allowing file separation.
    ''' </summary>
    Private Sub AddComboItems()
        Try
            cmbscanmode.Properties.Items.Add("Black and White")
            cmbscanmode.Properties.Items.Add("Gray Scale")
            cmbscanmode.Properties.Items.Add("Color")
            cmbscanmode.SelectedIndex = 0

            cmbpapersize.Properties.Items.Add("Paper A4 Letter")
            cmbpapersize.Properties.Items.Add("Paper B5 Letter")
            cmbpapersize.Properties.Items.Add("Paper US Letter")
            cmbpapersize.Properties.Items.Add("Paper US Legal")
            cmbpapersize.Properties.Items.Add("Paper A5")
            cmbpapersize.Properties.Items.Add("Paper B4")
            cmbpapersize.Properties.Items.Add("Paper B6")
            cmbpapersize.Properties.Items.Add("Paper US Ledger")
            cmbpapersize.Properties.Items.Add("Paper US Executive")
            cmbpapersize.Properties.Items.Add("Paper A3")
            cmbpapersize.SelectedIndex = 0

            cmbquality.Properties.Items.Add("Fast                        100 DPI")
            cmbquality.Properties.Items.Add("Normal                    150 DPI")
            cmbquality.Properties.Items.Add("Good                       200 DPI")
            cmbquality.Properties.Items.Add("Better                     300 DPI")
            cmbquality.Properties.Items.Add("Best                        600 DPI")
            cmbquality.SelectedIndex = 0

            cmbfileformat.Properties.Items.Add("TIFF - Black & White (*.tif)")
            cmbfileformat.Properties.Items.Add("TIFF- LZW (*.tif)")
            cmbfileformat.Properties.Items.Add("PDF File (*.pdf)")
            cmbfileformat.Properties.Items.Add("JPEG (*.jpg)")
            cmbfileformat.Properties.Items.Add("Windows Bitmap File (*.bmp)")
            cmbfileformat.Properties.Items.Add("Portable Network Graphics (*.png)")
            cmbfileformat.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub chkfilesep_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkfilesep.CheckedChanged

        Try
            ' While the settings are loaded, turning on separation with a JPEG, BMP or PNG format
            ' shows message A318 and moves focus to the format list. The check box itself is left
            ' as it is.
            If blnscansetting_loaded = True And cmbfileformat.SelectedIndex > 2 And chkfilesep.Checked = True Then
                XtraMessageBox.Show(Message("A318"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmbfileformat.Focus()
            Else
                If chkfilesep.Checked = True Then
                    If blnedit = True Then
                        rdgFlSep.Enabled = True
                        ' Defaults to blank-page separation (index 0) with a value of 99 when
                        ' nothing is chosen yet, or when the form is creating a new setting: no
                        ' loaded rows and scanid "-1".
                        If (blnscansetting_loaded = True And rdgFlSep.SelectedIndex < 0) Or (dtscanSetting.Rows.Count = 0 And scanid = "-1") Then
                            rdgFlSep.SelectedIndex = 0
                            spnBatBlnkPg.Enabled = True
                            spnBatBlnkPg.EditValue = 99
                            spnPgs.Enabled = False
                            popBarcode.Enabled = False
                            popADR.Enabled = False
                        End If
                    End If
                Else
                    rdgFlSep.Enabled = False
                    ' Turning separation off disables every separation input and gives the radio
                    ' group the value -99 as its cleared value.
                    rdgFlSep.EditValue = -99
                    spnBatBlnkPg.Enabled = False
                    spnPgs.Enabled = False
                    popADR.Enabled = False
                    SpnADR.Enabled = False
                    lbladr.Enabled = False
                    popBarcode.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each option enables its own input only while blnedit is True, and disables the rest. Index 0
    ''' is the blank-page value, 1 the page count, 2 the barcode picker and 3 the ADR picker with
    ''' its threshold.
    ''' </summary>
    Private Sub rdgFlSep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgFlSep.SelectedIndexChanged
        Try

            If rdgFlSep.SelectedIndex = 0 Then

                If blnedit = True Then
                    spnBatBlnkPg.Enabled = True
                    lblpercent1.Enabled = True
                    spnPgs.Enabled = False
                    lblFlSepPgs.Enabled = False
                    popBarcode.Enabled = False
                    popADR.Enabled = False
                    lbladr.Enabled = False
                    HlinkAdd.Enabled = False
                    SpnADR.Enabled = False
                    ' Blank-page separation also forces the skip-blank-pages option on.
                    chkSkipBlnkPg.Checked = True

                End If
                ' The saved option is applied only when the stored File_Septr matches this choice.
                ' Otherwise the default is used: 99 here, or 2 pages for index 1. This way,
                ' switching away from a saved choice and back restores the saved value.
                If strFlSepOption <> "" And drLkpup IsNot Nothing Then
                    If drLkpup("File_Septr") = rdgFlSep.SelectedIndex Then
                        spnBatBlnkPg.EditValue = CInt(strFlSepOption)

                    Else
                        spnBatBlnkPg.EditValue = 99

                    End If
                End If

            ElseIf rdgFlSep.SelectedIndex = 1 Then
                If blnedit = True Then
                    spnBatBlnkPg.Enabled = False
                    spnPgs.Enabled = True
                    lblpercent1.Enabled = False
                    lblFlSepPgs.Enabled = True
                    popBarcode.Enabled = False
                    popADR.Enabled = False
                    lbladr.Enabled = False
                    HlinkAdd.Enabled = False
                    SpnADR.Enabled = False

                End If

                If strFlSepOption <> "" And drLkpup IsNot Nothing Then
                    If drLkpup("File_Septr") = rdgFlSep.SelectedIndex Then
                        spnPgs.EditValue = CInt(strFlSepOption)
                    Else
                        spnPgs.EditValue = 2

                    End If
                End If
            ElseIf rdgFlSep.SelectedIndex = 2 Then
                If blnedit = True Then
                    spnBatBlnkPg.Enabled = False
                    spnPgs.Enabled = False
                    lblpercent1.Enabled = False
                    lblFlSepPgs.Enabled = False
                    popBarcode.Enabled = True
                    popADR.Enabled = False
                    HlinkAdd.Enabled = False
                    lbladr.Enabled = False
                    SpnADR.Enabled = False


                End If

                ' Only existing settings (scanid other than "-1") whose stored type is barcode get
                ' their saved barcode list checked back in dtBarcode.
                If scanid <> "-1" Then
                    If drLkpup("File_Septr") = 2 And drLkpup IsNot Nothing Then
                        If drLkpup("File_Septr") = rdgFlSep.SelectedIndex Then
                            setDTBarcode(strFlSepOption)
                        End If
                    End If
                End If
            ElseIf rdgFlSep.SelectedIndex = 3 Then
                If blnedit = True Then
                    spnBatBlnkPg.Enabled = False
                    spnPgs.Enabled = False
                    lblpercent1.Enabled = False
                    lblFlSepPgs.Enabled = True
                    popBarcode.Enabled = False
                    popADR.Enabled = True
                    lbladr.Enabled = True
                    HlinkAdd.Enabled = True
                    SpnADR.Enabled = True

                End If
                ' If the first ADR row has no image, the table was filled without thumbnails. It
                ' is emptied and loaded again with images before the stored selection is applied.
                If dtADR.Rows.Count > 0 Then
                    If dtADR.Rows(0)("ADRImg") Is DBNull.Value Then
                        dtADR.Rows.Clear()
                        filltableadr_withThumbnail()
                    End If
                End If
                If scanid <> "-1" Then
                    If drLkpup("File_Septr") = 3 And drLkpup IsNot Nothing Then
                        If drLkpup("File_Septr") = rdgFlSep.SelectedIndex Then
                            ' The saved ADR option has the form "selection<threshold". For
                            ' example, "3,5<70" checks the rows from "3,5" and sets the threshold
                            ' to 70. A value with no "<" goes entirely to setdtadr and uses a
                            ' threshold of 80.
                            If strFlSepOption.Contains("<") Then
                                Dim temp() As String = strFlSepOption.Split("<")
                                setdtadr(temp(0))
                                SpnADR.EditValue = CInt(temp(1))
                            Else
                                setdtadr(strFlSepOption)
                                SpnADR.EditValue = 80
                            End If

                            ' Keeps the raw stored Option text as the current ADR selection.
                            strADRIDSelection = drLkpup("Option").ToString
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Appends one row per record in the adr table, unchecked, with its thumbnail, and puts the
    ''' cross icon in column 4. Existing rows are not removed, so a caller that wants a fresh list
    ''' must clear dtADR first, as the index 3 branch above does.
    ''' </summary>
    Private Sub filltableadr_withThumbnail()
        Try
            Dim ds As New DataSet
            Dim drNewRow As DataRow
            ds = objDB.cmdDataset("select ADRID,ADRNAME,ADRTHUMBNAIL from adr")
            If ds.Tables(0).Rows.Count > 0 Then
                For Each _datarow As DataRow In ds.Tables(0).Rows
                    drNewRow = dtADR.NewRow()
                    drNewRow("ADRbln") = False
                    drNewRow("ADRID") = _datarow("ADRID")
                    drNewRow("ADRName") = _datarow("ADRNAME")
                    drNewRow("ADRImg") = _datarow("ADRTHUMBNAIL")
                    drNewRow(4) = My.Resources.icon_cross
                    dtADR.Rows.Add(drNewRow)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Function setadr(ByVal stradr As String) As String
        Try

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Maps a comma-separated list of barcode display names to SetBarcodeType values, joined by
    ''' commas and in the same order. Each name is trimmed before it is compared. A name with no
    ''' match, including an empty item, becomes NO_BARCODE, so the output always has as many items
    ''' as the input. For example, "Code 39, EAN 13" gives the Code_39 value, a comma, then the
    ''' EAN_13 value.
    ''' </summary>
    Private Function setBarcode(ByVal strbrcd As String) As String
        Try
            Dim temp() As String = strbrcd.Split(",")
            Dim strbrcdVal As String = ""

            For i = 0 To temp.Length - 1

                If temp(i).Trim = "Code 39" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.Code_39
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.Code_39
                    End If
                ElseIf temp(i).Trim = "Code 93" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.Code_93
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.Code_93
                    End If
                ElseIf temp(i).Trim = "Industrial 2 of 5" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.INDUSTRIAL_2_OF_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.INDUSTRIAL_2_OF_5
                    End If
                ElseIf temp(i).Trim = "Inverted 2 of 5" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.INVERTED_2_OF_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.INVERTED_2_OF_5
                    End If
                ElseIf temp(i).Trim = "Interleaved 2 of 5" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.INTERLEAVED_2_OF_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.INTERLEAVED_2_OF_5
                    End If
                ElseIf temp(i).Trim = "Iata 2 of 5" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.IATA_2_OF_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.IATA_2_OF_5
                    End If
                ElseIf temp(i).Trim = "Matrix 2 of 5" Then

                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.MATRIX_2_OF_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.MATRIX_2_OF_5
                    End If
                ElseIf temp(i).Trim = "Codeabar" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.CODEBAR
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.CODEBAR
                    End If
                ElseIf temp(i).Trim = "Bcd Matrix" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.BCD_MATRIX
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.BCD_MATRIX
                    End If
                ElseIf temp(i).Trim = "DataLogic 2 of 5" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.DATALOGIC_2_OF_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.DATALOGIC_2_OF_5
                    End If
                ElseIf temp(i).Trim = "Code 128" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.CODE_128
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.CODE_128
                    End If
                ElseIf temp(i).Trim = "EAN 8" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.EAN_8
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.EAN_8
                    End If
                ElseIf temp(i).Trim = "EAN 13" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.EAN_13
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.EAN_13
                    End If
                ElseIf temp(i).Trim = "EAN 128" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.EAN_128
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.EAN_128
                    End If
                ElseIf temp(i).Trim = "UPC Version A" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.UPC_VERSION_A
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.UPC_VERSION_A
                    End If
                ElseIf temp(i).Trim = "UPC Version B" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.UPC_VERSION_B
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.UPC_VERSION_B
                    End If
                ElseIf temp(i).Trim = "ADD 2" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.ADD_2
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.ADD_2
                    End If
                ElseIf temp(i).Trim = "ADD 5" Then
                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.ADD_5
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.ADD_5
                    End If
                Else

                    If strbrcdVal = "" Then
                        strbrcdVal = SetBarcodeType.NO_BARCODE
                    Else
                        strbrcdVal = strbrcdVal & "," & SetBarcodeType.NO_BARCODE
                    End If
                End If
            Next
            Return strbrcdVal
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function
    ''' <summary>
    ''' Checks the dtBarcode rows whose type name (column 2) appears in the stored comma-separated
    ''' list strfl. It then shows the checked names, joined by commas, as the picker's value and
    ''' tooltip.
    ''' </summary>
    Private Sub setDTBarcode(ByVal strfl As String)
        Try

            Dim temp() As String = strfl.Split(",")
            Dim strbrcd As String
            For Each dr As DataRow In dtBarcode.Rows
                ' Column 0 is the row's check flag. It is set from setBarcode, given the split
                ' stored list and this row's name.
                dr(0) = setBarcode(temp, dr(2))
                If dr(0) = True Then
                    ' strbrcd starts as Nothing, which compares equal to "", so the first checked
                    ' name is added without a leading comma.
                    If strbrcd = "" Then
                        strbrcd = dr(2)
                    Else
                        strbrcd = strbrcd & "," & dr(2)
                    End If
                End If
            Next
            ' Accepts the flag changes, so the restored selection is not left as pending edits in
            ' dtBarcode.
            dtBarcode.AcceptChanges()
            popBarcode.EditValue = strbrcd
            popBarcode.ToolTip = strbrcd
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)

            End If
        End Try
    End Sub

End Class
End Namespace
