' Lets the scanner form add or edit scan-setting presets, turn barcode names into a list of
' numbers, fix page orientation and switch the viewer's erase mode. The preset handler reads the
' values from the frmScanSettings dialog into a row of dsScan_Setting. It writes the row through
' objDB's stored procedures, then refreshes the in-memory table and the batch or simple lookup. It
' also fills the shared fields intFlSepr and strFlSepOption, using setBarcode for barcode
' separation. The auto-rotate handler uses strtesslib, the folder chosen in
' BarButtonItem55_ItemClick, to detect each scanned page's orientation and refresh its thumbnail
' in the "Child" table.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports GdPicture
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The sender decides which lookup gives the preset key: hypAddEditScanSetting uses the batch
    ''' lookup and any other sender uses the simple one. A key of "-1" means a new preset is being
    ''' created. On OK the dialog's controls are copied into columns 0 to 22. The row is saved with
    ''' ADDSCANSETTING or UPDATESCANSETTING and then mirrored in dsScan_Setting, so the lookups show
    ''' the change without reloading.
    ''' </summary>
    Private Sub btnbtchNewScanSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim rwsetting As DataRow
            Dim ScanSetting As String
            If sender Is hypAddEditScanSetting Then
                ScanSetting = lkpBatScanSettings.EditValue
            Else
                ScanSetting = lkpSimScanSettings.EditValue
            End If
            rwsetting = dsScan_Setting.Tables(0).Rows.Find(ScanSetting)
            ' The dialog gets the current key, the whole settings table and dtADR. On OK its
            ' controls are read directly.
            objNewScanSettings = New frmScanSettings(ScanSetting, dsScan_Setting.Tables(0), dtADR)
            ' clstrval holds the stored-procedure parameter names and clstrft the values. They are
            ' matched by position, so the two lists must keep the same order as columns 0 to 22.
            Dim clstrval As New ArrayList
            Dim clstrft As New ArrayList
            If objNewScanSettings.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' A fresh row is filled for edits too. Columns 13, 15 and 16 are not set from the
                ' dialog. A new preset keeps the column defaults and an edit copies the stored values.
                rwsetting = dsScan_Setting.Tables(0).NewRow
                clstrval.Add("SID")
                clstrval.Add("SNM")
                clstrval.Add("SMD")
                clstrval.Add("SQU")
                clstrval.Add("SPR")
                clstrval.Add("SFL")
                clstrval.Add("SDR")
                clstrval.Add("SKP")
                clstrval.Add("SAD")
                clstrval.Add("SDPLX")
                clstrval.Add("STHR")
                clstrval.Add("SBRI")
                clstrval.Add("SCONT")
                clstrval.Add("SAR")
                clstrval.Add("SPI")
                clstrval.Add("SRBRD")
                clstrval.Add("SRWBRD")
                clstrval.Add("SNEG")
                clstrval.Add("SOCR")
                clstrval.Add("SFLSEP")
                clstrval.Add("SOPT")
                clstrval.Add("SDEF")
                clstrval.Add("SFLNMCNTR")
                ' For a new preset, the key is generated by GETMAXNO and the name is typed in a
                ' text box. For an edit, both come from the dialog's own lookup, which may hold a
                ' different preset than the one passed in.
                If ScanSetting = "-1" Then
                    rwsetting(0) = GETMAXNO("SCANSETTING", "SC", 6)
                    rwsetting(1) = objNewScanSettings.txtScanSetting.Text
                Else
                    rwsetting(0) = objNewScanSettings.lkpscansettings.EditValue
                    rwsetting(1) = objNewScanSettings.lkpscansettings.Text
                    Dim rwold As DataRow = dsScan_Setting.Tables(0).Rows.Find(rwsetting(0))
                    If Not rwold Is Nothing Then
                        rwsetting(13) = rwold(13)
                        rwsetting(15) = rwold(15)
                        rwsetting(16) = rwold(16)
                    End If
                End If
                rwsetting(2) = objNewScanSettings.cmbscanmode.SelectedItem
                rwsetting(3) = objNewScanSettings.cmbquality.SelectedItem
                rwsetting(4) = objNewScanSettings.cmbpapersize.SelectedItem
                rwsetting(5) = objNewScanSettings.cmbfileformat.SelectedItem
                ' Feeder choice at index 0 is stored as "1" and any other choice as "0".
                If objNewScanSettings.rdgFeeder.SelectedIndex = 0 Then
                    rwsetting(6) = "1"
                Else
                    rwsetting(6) = "0"
                End If

                ' Each optional numeric setting stores its spinner value when its check box is
                ' ticked and -1 when it is not. Brightness and contrast share one check box, so
                ' they are set or cleared together.
                If objNewScanSettings.chkSkipBlnkPg.Checked = True Then
                    rwsetting(7) = objNewScanSettings.spnblnkpg.EditValue
                Else
                    rwsetting(7) = -1
                End If

                If objNewScanSettings.chkautodeskew.Checked = True Then
                    rwsetting(8) = "1"
                Else
                    rwsetting(8) = "0"
                End If
                If objNewScanSettings.chkduplex.Checked = True Then
                    rwsetting(9) = "1"
                Else
                    rwsetting(9) = "0"
                End If

                If objNewScanSettings.chkThreshold.Checked = True Then
                    rwsetting(10) = objNewScanSettings.spnthreshold.EditValue
                Else
                    rwsetting(10) = -1
                End If
                If objNewScanSettings.chkBrit_Contr.Checked = True Then
                    rwsetting(11) = objNewScanSettings.spnbrightness.EditValue
                    rwsetting(12) = objNewScanSettings.spncontrast.EditValue
                Else
                    rwsetting(11) = -1
                    rwsetting(12) = -1
                End If
                If objNewScanSettings.chkHdIndi.Checked = True Then
                    rwsetting(14) = "1"
                Else
                    rwsetting(14) = "0"
                End If
                If objNewScanSettings.chkNeg.Checked = True Then
                    rwsetting(17) = "1"
                Else
                    rwsetting(17) = "0"
                End If
                If objNewScanSettings.chkOCR.Checked = True Then
                    rwsetting(18) = "1"
                Else
                    rwsetting(18) = "0"
                End If
                ' Column 19 holds the chosen separation mode index, or -1 when file separation is
                ' off. The same value goes into the form field intFlSepr for later scanning.
                If objNewScanSettings.chkfilesep.Checked = True Then
                    rwsetting(19) = objNewScanSettings.rdgFlSep.SelectedIndex
                    intFlSepr = rwsetting(19)
                Else
                    rwsetting(19) = -1
                    intFlSepr = rwsetting(19)
                End If
                ' Column 20 is filled from the separation mode index even when file separation is
                ' unchecked. If the index matches none of 0 to 3, the column keeps the fresh row's
                ' default.
                If objNewScanSettings.rdgFlSep.SelectedIndex = 0 Then
                    rwsetting(20) = objNewScanSettings.spnBatBlnkPg.EditValue
                ElseIf objNewScanSettings.rdgFlSep.SelectedIndex = 1 Then
                    rwsetting(20) = objNewScanSettings.spnPgs.EditValue
                ElseIf objNewScanSettings.rdgFlSep.SelectedIndex = 2 Then
                    rwsetting(20) = setBarcode(objNewScanSettings.popBarcode.EditValue.ToString())
                    strFlSepOption = rwsetting(20)
                ElseIf objNewScanSettings.rdgFlSep.SelectedIndex = 3 Then
                    rwsetting(20) = objNewScanSettings.strADRIDSelection
                End If

                ' Auto file naming packs four parts into one "<"-separated string: prefix index,
                ' free text, suffix index and date-format index. For example, prefix 0, text
                ' "INV", suffix 1 and date format 2 give "0<INV<1<2". Column 22 holds the
                ' auto-increment start. Both columns are -1 when the option is off.
                If objNewScanSettings.ChkAutoFile.Checked = True Then
                    Dim strvalnmcntr As String
                    strvalnmcntr = objNewScanSettings.cmbPrefix.SelectedIndex & "<"
                    strvalnmcntr = strvalnmcntr & objNewScanSettings.txtFlNmText.Text & "<"
                    strvalnmcntr = strvalnmcntr & objNewScanSettings.cmbSuffix.SelectedIndex & "<"
                    strvalnmcntr = strvalnmcntr & objNewScanSettings.cmbDateFormat.SelectedIndex
                    rwsetting(21) = strvalnmcntr
                    rwsetting(22) = objNewScanSettings.spnAutoIncr.EditValue
                Else
                    rwsetting(21) = -1
                    rwsetting(22) = -1
                End If
                If ScanSetting = "-1" Then
                    clstrft.Add(rwsetting(0))
                    clstrft.Add(rwsetting(1))
                    clstrft.Add(rwsetting(2))
                    clstrft.Add(rwsetting(3))
                    clstrft.Add(rwsetting(4))
                    clstrft.Add(rwsetting(5))
                    clstrft.Add(rwsetting(6))
                    clstrft.Add(rwsetting(7))
                    clstrft.Add(rwsetting(8))
                    clstrft.Add(rwsetting(9))
                    clstrft.Add(rwsetting(10))
                    clstrft.Add(rwsetting(11))
                    clstrft.Add(rwsetting(12))
                    clstrft.Add(rwsetting(13))
                    clstrft.Add(rwsetting(14))
                    clstrft.Add(rwsetting(15))
                    clstrft.Add(rwsetting(16))
                    clstrft.Add(rwsetting(17))
                    clstrft.Add(rwsetting(18))
                    clstrft.Add(rwsetting(19))
                    clstrft.Add(rwsetting(20))
                    clstrft.Add(rwsetting(21))
                    clstrft.Add(rwsetting(22))
                    ' The database insert runs before the row is added to the table. If the
                    ' procedure throws, the catch block is reached and the in-memory table is left
                    ' unchanged.
                    objDB.storeProcedureNonQuery("ADDSCANSETTING", clstrval, clstrft)
                    dsScan_Setting.Tables(0).Rows.Add(rwsetting)
                Else
                    clstrft.Add(rwsetting(0))
                    clstrft.Add(rwsetting(1))
                    clstrft.Add(rwsetting(2))
                    clstrft.Add(rwsetting(3))
                    clstrft.Add(rwsetting(4))
                    clstrft.Add(rwsetting(5))
                    clstrft.Add(rwsetting(6))
                    clstrft.Add(rwsetting(7))
                    clstrft.Add(rwsetting(8))
                    clstrft.Add(rwsetting(9))
                    clstrft.Add(rwsetting(10))
                    clstrft.Add(rwsetting(11))
                    clstrft.Add(rwsetting(12))
                    clstrft.Add(rwsetting(13))
                    clstrft.Add(rwsetting(14))
                    clstrft.Add(rwsetting(15))
                    clstrft.Add(rwsetting(16))
                    clstrft.Add(rwsetting(17))
                    clstrft.Add(rwsetting(18))
                    clstrft.Add(rwsetting(19))
                    clstrft.Add(rwsetting(20))
                    clstrft.Add(rwsetting(21))
                    clstrft.Add(rwsetting(22))
                    objDB.storeProcedureNonQuery("UPDATESCANSETTING", clstrval, clstrft)
                    ' The old row is removed before the edited row is added. Two rows with the
                    ' same primary key cannot sit in the table at once, so adding first would
                    ' raise a constraint error.
                    dsScan_Setting.Tables(0).Rows.Remove(dsScan_Setting.Tables(0).Rows.Find(rwsetting(0)))
                    dsScan_Setting.Tables(0).AcceptChanges()
                    dsScan_Setting.Tables(0).Rows.Add(rwsetting)
                End If
                ' Commits the added row so the table holds no pending changes for these presets.
                dsScan_Setting.Tables(0).AcceptChanges()
                If ScanSetting = "-1" Then
                    ' A newly created preset is selected in the batch lookup, whichever link
                    ' opened the dialog.
                    lkpBatScanSettings.EditValue = rwsetting(0)
                Else
                    If sender Is hypAddEditScanSetting Then
                        ' The lookup is first set to -999 and then back to the key. The second
                        ' assignment is then a real change, so the lookup shows the replaced row
                        ' rather than keeping the same value.
                        lkpBatScanSettings.EditValue = -999
                        lkpBatScanSettings.EditValue = ScanSetting
                    Else
                        lkpSimScanSettings.EditValue = -999
                        lkpSimScanSettings.EditValue = ScanSetting
                    End If
                    Dim NewScanSetting As DataRow
                    ' The preset is looked up again by the key that was passed in, not the
                    ' dialog's key. This row is then applied to the scanner in the mode that
                    ' matches the link clicked.
                    NewScanSetting = dsScan_Setting.Tables(0).Rows.Find(ScanSetting)
                    If Not NewScanSetting Is Nothing Then
                        If sender Is hypAddEditScanSetting Then
                            SetScannerSettings("Batch", NewScanSetting)
                        ElseIf sender Is hypsimAddEditScanSetting Then
                            SetScannerSettings("Simple", NewScanSetting)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The dialog is disposed on every path, whether OK, Cancel or an error.
            objNewScanSettings.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Splits the selection on commas, trims each name, and maps each known name to a fixed number.
    ''' Unknown names, including an empty item, map to 0. Numbers are joined with commas in input
    ''' order, and duplicates are kept. For example, "Code 128, foo" gives "4096,0", and an empty
    ''' input gives "0". If an exception is caught, the error is logged and the function ends
    ''' without a Return, so the caller gets Nothing.
    ''' </summary>
    Private Function setBarcode(ByVal strbrcd As String) As String
        Dim strBarcode As String = ""
        Dim arSelection() As String
        Try
            arSelection = strbrcd.Split(",")
            For glavari As Integer = 0 To arSelection.Length - 1
                If arSelection(glavari).Trim = "Code 39" Then
                    ' An empty result means this is the first number, so no leading comma is
                    ' added. The Integer literal is converted to a String on assignment.
                    If strBarcode = "" Then
                        strBarcode = 32
                    Else
                        strBarcode = strBarcode & "," & 32
                    End If
                ElseIf arSelection(glavari).Trim = "Code 93" Then
                    If strBarcode = "" Then
                        strBarcode = 16384
                    Else
                        strBarcode = strBarcode & "," & 16384
                    End If
                ElseIf arSelection(glavari).Trim = "Industrial 2 of 5" Then
                    If strBarcode = "" Then
                        strBarcode = 1
                    Else
                        strBarcode = strBarcode & "," & 1
                    End If
                ElseIf arSelection(glavari).Trim = "Inverted 2 of 5" Then
                    If strBarcode = "" Then
                        strBarcode = 2
                    Else
                        strBarcode = strBarcode & "," & 2
                    End If
                ElseIf arSelection(glavari).Trim = "Interleaved 2 of 5" Then
                    If strBarcode = "" Then
                        strBarcode = 4
                    Else
                        strBarcode = strBarcode & "," & 4
                    End If
                ElseIf arSelection(glavari).Trim = "Iata 2 of 5" Then
                    If strBarcode = "" Then
                        strBarcode = 8
                    Else
                        strBarcode = strBarcode & "," & 8
                    End If
                ElseIf arSelection(glavari).Trim = "Matrix 2 of 5" Then
                    If strBarcode = "" Then
                        strBarcode = 16
                    Else
                        strBarcode = strBarcode & "," & 16
                    End If
                ElseIf arSelection(glavari).Trim = "Codeabar" Then
                    If strBarcode = "" Then
                        strBarcode = 64
                    Else
                        strBarcode = strBarcode & "," & 64
                    End If
                ElseIf arSelection(glavari).Trim = "Bcd Matrix" Then
                    If strBarcode = "" Then
                        strBarcode = 128
                    Else
                        strBarcode = strBarcode & "," & 128
                    End If
                ElseIf arSelection(glavari).Trim = "DataLogic 2 of 5" Then
                    If strBarcode = "" Then
                        strBarcode = 256
                    Else
                        strBarcode = strBarcode & "," & 256
                    End If
                ElseIf arSelection(glavari).Trim = "Code 128" Then
                    If strBarcode = "" Then
                        strBarcode = 4096
                    Else
                        strBarcode = strBarcode & "," & 4096
                    End If
                ElseIf arSelection(glavari).Trim = "EAN 8" Then
                    If strBarcode = "" Then
                        strBarcode = 131072
                    Else
                        strBarcode = strBarcode & "," & 131072
                    End If
                ElseIf arSelection(glavari).Trim = "EAN 13" Then
                    If strBarcode = "" Then
                        strBarcode = 32768
                    Else
                        strBarcode = strBarcode & "," & 32768
                    End If
                ElseIf arSelection(glavari).Trim = "EAN 128" Then
                    If strBarcode = "" Then
                        strBarcode = 8192
                    Else
                        strBarcode = strBarcode & "," & 8192
                    End If
                ElseIf arSelection(glavari).Trim = "UPC Version A" Then
                    If strBarcode = "" Then
                        strBarcode = 65536
                    Else
                        strBarcode = strBarcode & "," & 65536
                    End If
                ElseIf arSelection(glavari).Trim = "UPC Version B" Then
                    If strBarcode = "" Then
                        strBarcode = 262144
                    Else
                        strBarcode = strBarcode & "," & 262144
                    End If
                ElseIf arSelection(glavari).Trim = "ADD 2" Then
                    If strBarcode = "" Then
                        strBarcode = 1048576
                    Else
                        strBarcode = strBarcode & "," & 1048576
                    End If
                ElseIf arSelection(glavari).Trim = "ADD 5" Then
                    If strBarcode = "" Then
                        strBarcode = 524288
                    Else
                        strBarcode = strBarcode & "," & 524288
                    End If
                Else
                    If strBarcode = "" Then
                        strBarcode = 0
                    Else
                        strBarcode = strBarcode & "," & 0
                    End If
                End If
            Next
            Return strBarcode

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' For each row of the "Child" table, the image file named in column 2 is loaded. Tesseract,
    ''' using the data folder in strtesslib, reports the page orientation, and a rotation is applied
    ''' to bring the page upright. When the page was not already upright, a new first-page thumbnail
    ''' replaces column 3. Each loaded image is closed in the viewer and released after its row.
    ''' </summary>
    Private Sub tbtnAutoRotate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            Dim i As Integer
            Dim gdPictureState As GdPictureStatus
            Dim thmbNeil As Integer
            Dim tmpimageid As Integer
            Dim rotateflipt As RotateFlipType
            For i = 0 To dsscan.Tables("Child").Rows.Count - 1
                tmpimageid = oGdPictureImaging.CreateGdPictureImageFromFile(dsscan.Tables("Child").Rows(i).Item(2))
                If tmpimageid <> 0 Then
                    ' The dictionary is passed as a cast of the number 2.
                    rotateflipt = oGdPictureImaging.OCRTesseractGetOrientation(tmpimageid, CType(2, TesseractDictionary), strtesslib)
                    ' For quarter turns the opposite rotation is applied. For example, a reported
                    ' Rotate270 gets Rotate90, which makes a full 360 degrees. Half turns and
                    ' flipped cases get the same rotation type that was reported. Earlier branches
                    ' catch each value, so later branches testing the same value are never
                    ' reached.
                    If rotateflipt = RotateFlipType.Rotate270FlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate90FlipNone)
                    ElseIf rotateflipt = RotateFlipType.Rotate90FlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate270FlipNone)
                    ElseIf rotateflipt = RotateFlipType.Rotate180FlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate180FlipNone)
                    ElseIf rotateflipt = RotateFlipType.Rotate180FlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate180FlipX)
                    ElseIf rotateflipt = RotateFlipType.RotateNoneFlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.RotateNoneFlipNone)
                    ElseIf rotateflipt = RotateFlipType.RotateNoneFlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.RotateNoneFlipX)
                    ElseIf rotateflipt = RotateFlipType.Rotate270FlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate90FlipX)
                    ElseIf rotateflipt = RotateFlipType.Rotate90FlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate270FlipNone)
                    ElseIf rotateflipt = RotateFlipType.Rotate90FlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate270FlipX)
                    ElseIf rotateflipt = RotateFlipType.Rotate90FlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate270FlipX)
                    ElseIf rotateflipt = RotateFlipType.Rotate270FlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate90FlipNone)
                    ElseIf rotateflipt = RotateFlipType.Rotate270FlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate90FlipX)
                    ElseIf rotateflipt = RotateFlipType.RotateNoneFlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.RotateNoneFlipX)
                    ElseIf rotateflipt = RotateFlipType.Rotate180FlipNone Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate180FlipNone)
                    ElseIf rotateflipt = RotateFlipType.Rotate180FlipX Then
                        oGdPictureImaging.Rotate(tmpimageid, RotateFlipType.Rotate180FlipX)
                    End If
                    ' A page reported as RotateNoneFlipNone keeps its existing thumbnail, and the
                    ' viewer is not loaded for it.
                    If rotateflipt <> RotateFlipType.RotateNoneFlipNone Then
                        gdPictureState = GdViewer1.DisplayFromGdPictureImage(tmpimageid)
                        ' A status of zero means the viewer accepted the image. The thumbnail is
                        ' taken from page 1 at picwd by picht with a gray background.
                        If gdPictureState = 0 Then
                            thmbNeil = GdViewer1.GetPageThumbnail(picwd, picht, 1, Color.Gray)
                            If thmbNeil <> 0 Then
                                ' New Bitmap makes a copy, so the picture stays valid after the
                                ' GdPicture thumbnail image is released below.
                                Dim srcBmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(thmbNeil)
                                picimage = New Bitmap(srcBmp)
                                srcBmp.Dispose()
                                oGdPictureImaging.ReleaseGdPictureImage(thmbNeil)
                                ' The new thumbnail is stored in column 3. AcceptChanges keeps the
                                ' row marked unchanged after the update.
                                dsscan.Tables("Child").Rows(i).Item(3) = picimage
                                dsscan.Tables("Child").AcceptChanges()
                            Else
                                ' When no thumbnail could be made, the shared picimage is cleared
                                ' and the row's column 3 is left as it was.
                                picimage = Nothing
                            End If
                        Else
                            picimage = Nothing
                        End If
                    End If
                End If
                ' These calls run for every row, including rows whose image failed to load.
                GdViewer1.CloseDocument()
                oGdPictureImaging.ReleaseGdPictureImage(tmpimageid)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user choose the folder stored in strtesslib, which the auto-rotate handler passes
    ''' to Tesseract. Cancelling keeps the previous folder.
    ''' </summary>
    Private Sub BarButtonItem55_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Try
            If fbd1.ShowDialog = Windows.Forms.DialogResult.OK Then
                strtesslib = fbd1.SelectedPath
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Escape cancels erase mode only while blnerase is set. It clears the flag and restores the
    ''' viewer's default mouse mode and cursor. Other keys and other states are ignored.
    ''' </summary>
    Private Sub GdViewer1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GdViewer1.KeyUp
        Try
            If blnerase = True And e.KeyCode = Keys.Escape Then
                blnerase = False
                GdViewer1.MouseMode = ViewerMouseMode.ViewerMouseModeDefault
                GdViewer1.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any mouse button pressed over the viewer sets the shared blnmousedown flag. The flag is not
    ''' cleared in this handler.
    ''' </summary>
    Private Sub GdViewer1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GdViewer1.MouseDown
        Try
            blnmousedown = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
