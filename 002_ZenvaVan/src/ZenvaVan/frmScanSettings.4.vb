' Drives the scan profile form: the Load handler binds the profile lookup, sets up the ADR and
' barcode grids, fills the barcode table and then locks every input through Disable_All.
' Enable_All later re-enables inputs, turning each dependent editor on only when its checkbox, the
' file format or the chosen file-separation mode calls for it. setdefaultvalues resets the inputs
' for a blank profile. setdtadr and FillDTBarcode turn a stored comma-separated separation option
' into ticked rows in dtADR or dtBarcode and a summary string in the matching popup editor. Each
' method catches its own errors except FillDTBarcode, whose exceptions reach the Load handler's
' catch.
Imports DevExpress.XtraEditors.Controls

Namespace ZenvaVan
Partial Public Class frmScanSettings
Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Switches off every profile input, including Save and Cancel, so the form is read-only. The
    ''' lookup and the New, Edit and Delete buttons are not touched, so a profile can still be
    ''' picked.
    ''' </summary>
    Private Sub Disable_All()
        Try
            cmbscanmode.Enabled = False
            cmbquality.Enabled = False
            cmbpapersize.Enabled = False
            cmbfileformat.Enabled = False
            lblscanmode.Enabled = False
            lblquality.Enabled = False
            lblpapersize.Enabled = False
            lblfileformat.Enabled = False
            rdgFeeder.Enabled = False
            lblfeeder.Enabled = False
            chkSkipBlnkPg.Enabled = False
            spnblnkpg.Enabled = False
            chkautodeskew.Enabled = False
            chkduplex.Enabled = False
            chkThreshold.Enabled = False
            spnthreshold.Enabled = False
            chkBrit_Contr.Enabled = False
            spnbrightness.Enabled = False
            spncontrast.Enabled = False
            chkHdIndi.Enabled = False
            chkNeg.Enabled = False
            ChkAutoFile.Enabled = False
            chkOCR.Enabled = False
            chkfilesep.Enabled = False
            rdgFlSep.Enabled = False
            spnBatBlnkPg.Enabled = False
            spnPgs.Enabled = False
            popBarcode.Enabled = False
            popADR.Enabled = False
            lbladr.Enabled = False
            HlinkAdd.Enabled = False
            SpnADR.Enabled = False
            cmbPrefix.Enabled = False
            txtFlNmText.Enabled = False
            cmbSuffix.Enabled = False
            cmbDateFormat.Enabled = False
            spnAutoIncr.Enabled = False
            btnSave.Enabled = False
            btnCancel.Enabled = False
            txtFlNmPreview.Enabled = False

            chkLocked.Enabled = False
            lblthresh.Enabled = False
            lblbrigt.Enabled = False
            lblContrast.Enabled = False
            lblCntrVal.Enabled = False
            lblDatefrmt.Enabled = False
            lblFlSepPgs.Enabled = False
            lblpercent.Enabled = False
            lblpercent1.Enabled = False
            lblPrefx.Enabled = False
            lblPreview.Enabled = False
            lblskipblkpg.Enabled = False
            lblsuffix.Enabled = False
            lblText.Enabled = False

        Catch ex As Exception
            ' Each method handles errors the same way: it always writes the full exception to the
            ' log and shows a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables inputs by rule rather than wholesale. A dependent control whose condition is
    ''' false is left as it was, not disabled. chkLocked is the only control set both ways.
    ''' </summary>
    Private Sub Enable_All()
        Try
            ' The empty branch is deliberate: with the first file format selected, scan mode and
            ' its label stay in whatever state they already had.
            If cmbfileformat.SelectedIndex = 0 Then
            Else
                cmbscanmode.Enabled = True
                lblscanmode.Enabled = True
            End If

            cmbquality.Enabled = True
            lblquality.Enabled = True
            cmbpapersize.Enabled = True
            lblpapersize.Enabled = True
            cmbfileformat.Enabled = True
            lblfileformat.Enabled = True
            rdgFeeder.Enabled = True
            lblfeeder.Enabled = True
            chkSkipBlnkPg.Enabled = True
            ' Each spin editor and its labels follow their checkbox, so a value can only be edited
            ' while its feature is ticked.
            If chkSkipBlnkPg.Checked = True Then
                spnblnkpg.Enabled = True
                lblskipblkpg.Enabled = True
                lblpercent.Enabled = True
            End If

            chkautodeskew.Enabled = True
            chkduplex.Enabled = True
            chkThreshold.Enabled = True
            If chkThreshold.Checked = True Then
                spnthreshold.Enabled = True
                lblthresh.Enabled = True
            End If

            chkBrit_Contr.Enabled = True
            If chkBrit_Contr.Checked = True Then
                spnbrightness.Enabled = True
                spncontrast.Enabled = True
                lblbrigt.Enabled = True
                lblContrast.Enabled = True
            End If

            chkHdIndi.Enabled = True
            chkNeg.Enabled = True
            ' OCR can be switched on only for the third file format.
            If cmbfileformat.SelectedIndex = 2 Then

                chkOCR.Enabled = True

            End If
            chkfilesep.Enabled = True
            If chkfilesep.Checked = True Then
                rdgFlSep.Enabled = True
                ' The file-separation mode picks exactly one editor group: 0 enables the
                ' blank-page spin, 1 the page-count spin, 2 the barcode popup, and 3 the ADR popup
                ' with its link and spin.
                If rdgFlSep.SelectedIndex = 0 Then
                    spnBatBlnkPg.Enabled = True
                    lblpercent1.Enabled = True
                ElseIf rdgFlSep.SelectedIndex = 1 Then
                    spnPgs.Enabled = True
                    lblFlSepPgs.Enabled = True
                ElseIf rdgFlSep.SelectedIndex = 2 Then
                    popBarcode.Enabled = True
                ElseIf rdgFlSep.SelectedIndex = 3 Then
                    popADR.Enabled = True
                    HlinkAdd.Enabled = True
                    lbladr.Enabled = True
                    SpnADR.Enabled = True
                End If
            End If
            ChkAutoFile.Enabled = True


            If ChkAutoFile.Checked = True Then
                cmbPrefix.Enabled = True
                lblPrefx.Enabled = True
                txtFlNmText.Enabled = True
                lblsuffix.Enabled = True
                lblText.Enabled = True
                cmbSuffix.Enabled = True
                ' The date format and auto-increment editors are handled by
                ' Enable_Disable_cmbdate_SpnAutoNum rather than here.
                Enable_Disable_cmbdate_SpnAutoNum()
                txtFlNmPreview.Enabled = True
                lblPreview.Enabled = True
            End If
            ' Only the profile's owner or an administrator can change the lock checkbox. Everyone
            ' else has it disabled even while the other inputs are enabled.
            If strUserId = strownerScan_Setting Or blnIsAdmin = True Then
                chkLocked.Enabled = True
            Else
                chkLocked.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Resets every input to the values a new profile starts with. Visibility of the file-name
    ''' controls and the preview panel position are restored too, and auto file naming is ticked.
    ''' </summary>
    Private Sub setdefaultvalues()
        Try

            cmbscanmode.SelectedIndex = 2
            cmbfileformat.SelectedIndex = 2
            cmbpapersize.SelectedIndex = 2
            cmbquality.SelectedIndex = 2
            chkSkipBlnkPg.Checked = False
            chkfilesep.Checked = False
            rdgFlSep.SelectedIndex = -99
            spnblnkpg.EditValue = 99
            spnthreshold.EditValue = 0
            spnbrightness.EditValue = 0
            spncontrast.EditValue = 0
            spnBatBlnkPg.EditValue = 0
            spnPgs.EditValue = 1
            popADR.EditValue = ""
            popBarcode.EditValue = ""

            chkautodeskew.Checked = False
            chkduplex.Checked = False
            chkThreshold.Checked = False
            chkBrit_Contr.Checked = False
            chkHdIndi.Checked = False
            chkNeg.Checked = False
            chkOCR.Checked = False
            cmbPrefix.Visible = True
            cmbSuffix.Visible = True
            txtFlNmText.Visible = True
            lblError.Visible = False
            txtFlNmPreview.ForeColor = System.Drawing.Color.Black
            cmbDateFormat.Visible = True
            spnAutoIncr.Visible = True
            lblPrefx.Visible = True
            lblsuffix.Visible = True
            lblText.Visible = True
            lblDatefrmt.Visible = True
            lblCntrVal.Visible = True
            ChkAutoFile.Checked = True
            pnlPreview.Location = New System.Drawing.Point(4, 143)
            cmbPrefix.SelectedIndex = 0
            ' An index of -1 leaves no date format selected.
            cmbDateFormat.SelectedIndex = -1
            txtFlNmText.Text = ""
            cmbSuffix.SelectedIndex = 4
            spnAutoIncr.EditValue = 0
            chkLocked.Checked = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Setup order matters. Combo and barcode items are added before any index is set, and
    ''' dtBarcode gets its columns before FillDTBarcode adds rows. The grids are bound before their
    ''' columns are configured by index.
    ''' </summary>
    Private Sub ScanSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            SkinSettings(strSkinName, objMain.DefaultLookAndFeel_Skins)
            ' blnformloaded stays False for the whole setup and becomes True only at the end, and
            ' only if no exception occurs.
            blnformloaded = False
            AddComboItems() 'add items to controls.
            addBrcdItems()
            Me.Text = strDVTitleClient & "-Scan Profiles"
            lblError.Visible = False
            btnSave.Enabled = False

            Dim strSDB As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) & "\scanner_sample.mdb;Persist Security Info=True" 'connstring to scanner sample database.
            ' The lookup shows ScanSettingName but stores Scan_Setting_ID, sorted ascending on its
            ' single added column.
            lkpscansettings.Properties.DataSource = dtscanSetting
            lkpscansettings.Properties.DisplayMember = "ScanSettingName"
            lkpscansettings.Properties.ValueMember = "Scan_Setting_ID"
            Dim col As LookUpColumnInfoCollection = lkpscansettings.Properties.Columns
            Dim info As New LookUpColumnInfo("ScanSettingName", 0)
            col.Add(info)

            lkpscansettings.Properties.SortColumnIndex = 0
            lkpscansettings.Properties.Columns(0).SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

            '******* code related to ADR folder******'
            repPicImg.AutoHeight = True
            gdadr.DataSource = dtADR
            gvADR.OptionsCustomization.AllowGroup = False
            repPicImg.CustomHeight = 90
            repPicImg.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
            gvADR.OptionsBehavior.Editable = True
            ' ADR grid columns by index: 0 tick box, 1 hidden, 2 name, 3 image, 4 delete. Only the
            ' tick box and delete columns accept edits.
            gvADR.Columns(0).ColumnEdit = chk


            gvADR.Columns(1).Visible = False
            gvADR.Columns(2).ColumnEdit = txtName
            gvADR.Columns(3).ColumnEdit = repPicImg
            gvADR.Columns(4).ColumnEdit = repPicDel
            gvADR.Columns(0).OptionsColumn.AllowEdit = True
            gvADR.Columns(1).OptionsColumn.AllowEdit = False
            gvADR.Columns(2).OptionsColumn.AllowEdit = False
            gvADR.Columns(3).OptionsColumn.AllowEdit = False
            gvADR.Columns(4).OptionsColumn.AllowEdit = True


            gvADR.Columns(0).Width = 30
            gvADR.Columns(2).Width = 100
            gvADR.Columns(3).Width = 90
            gvADR.Columns(4).Width = 30
            gvADR.RowHeight = 90

            ' Reorders the visible columns so the image appears before the name.
            gvADR.Columns(0).VisibleIndex = 0
            gvADR.Columns(3).VisibleIndex = 2
            gvADR.Columns(2).VisibleIndex = 3
            '******* code related to BarCode folder******'
            Dim ocr As Integer = objDB.cmdExecuteScalar("select ocrenable from setting where sr_no=1", False)
            If ocr = 0 Then
                lblTrail.Text = "Trail"
            Else
                lblTrail.Text = "Active"
            End If
            ' These three columns match what FillDTBarcode writes by position: a tick flag, an
            ' index id and a display name.
            Dim dtcolbrcd As DataColumn = New DataColumn("BARbln", System.Type.GetType("System.Boolean"))
            Dim dtcolbrcdid As DataColumn = New DataColumn("BARID", System.Type.GetType("System.String"))
            Dim dtcolbrcdnm As DataColumn = New DataColumn("BARName", System.Type.GetType("System.String"))
            dtBarcode.Columns.Add(dtcolbrcd)
            dtBarcode.Columns.Add(dtcolbrcdid)
            dtBarcode.Columns.Add(dtcolbrcdnm)

            FillDTBarcode()

            gdBarcode.DataSource = dtBarcode
            gvbarcode.OptionsBehavior.Editable = True
            gvbarcode.Columns(0).OptionsColumn.AllowEdit = True
            gvbarcode.Columns(1).OptionsColumn.AllowEdit = False
            gvbarcode.Columns(2).OptionsColumn.AllowEdit = False

            gvbarcode.Columns(0).ColumnEdit = chkBrcd
            gvbarcode.Columns(1).Visible = False
            gvbarcode.Columns(0).VisibleIndex = 0
            gvbarcode.Columns(2).VisibleIndex = 2
            gvbarcode.Columns(0).Width = 30
            gvbarcode.Columns(2).Width = 100

            ' A scanid of "-1" means a new profile. The name is typed into txtScanSetting instead
            ' of being chosen from the lookup.
            If scanid = "-1" Then
                spnBatBlnkPg.Enabled = False
                spnPgs.Enabled = False
                popBarcode.Enabled = False
                popADR.Enabled = False
                txtScanSetting.Visible = True
                lkpscansettings.Visible = False
            Else
                txtScanSetting.Visible = False
                lkpscansettings.Visible = True
                lkpscansettings.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                lkpscansettings.EditValue = scanid
            End If
            ' All inputs start locked whichever branch ran. Enable_All turns them back on later.
            Disable_All()
            lkpscansettings.Focus()

            ' With no saved profiles, only New stays usable and the inputs get their default
            ' values.
            If dtscanSetting.Rows.Count > 0 Then

            Else
                btnnew.Enabled = True
                btnEdit.Enabled = False
                btnDelete.Enabled = False
                setdefaultvalues()
            End If
            blnformloaded = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs whether or not setup threw.
            AppyZenvaVan4()
        End Try
    End Sub
    ''' <summary>
    ''' Maps a barcode type name to a fixed numeric id and reports whether that id appears in the
    ''' stored list. Example: "Code 128" gives "4096", so {"32","4096"} returns True. Contains uses
    ''' exact string match, so a stored " 4096" with a space would not match.
    ''' </summary>
    Private Function setBarcode(ByVal strbrcdarr() As String, ByVal strbrcd As String) As Boolean
        Try
            Dim strid As String
            If strbrcd = "Code 39" Then
                strid = 32
            ElseIf strbrcd = "Code 93" Then
                strid = 16384
            ElseIf strbrcd = "Industrial 2 of 5" Then
                strid = 1
            ElseIf strbrcd = "Inverted 2 of 5" Then
                strid = 2
            ElseIf strbrcd = "Interleaved 2 of 5" Then
                strid = 4
            ElseIf strbrcd = "Iata 2 of 5" Then
                strid = 8
            ElseIf strbrcd = "Matrix 2 of 5" Then
                strid = 16
            ElseIf strbrcd = "Codeabar" Then
                strid = 64
            ElseIf strbrcd = "Bcd Matrix" Then
                strid = 128
            ElseIf strbrcd = "DataLogic 2 of 5" Then
                strid = 256
            ElseIf strbrcd = "Code 128" Then
                strid = 4096
            ElseIf strbrcd = "EAN 8" Then
                strid = 131072
            ElseIf strbrcd = "EAN 13" Then
                strid = 32768
            ElseIf strbrcd = "EAN 128" Then
                strid = 8192
            ElseIf strbrcd = "UPC Version A" Then
                strid = 65536
            ElseIf strbrcd = "UPC Version B" Then
                strid = 262144
            ElseIf strbrcd = "ADD 2" Then
                strid = 1048576
            ElseIf strbrcd = "ADD 5" Then
                strid = 524288
            Else
                ' Any unrecognised name maps to "0", so it matches only if the stored list
                ' contains "0".
                strid = "0"
            End If
            If strbrcdarr.Contains(strid) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Ticks the dtADR rows named in a stored option such as "AD1, AD3" and shows their names
    ''' joined by ", " in popADR. Empty input, or input whose start is not "AD", changes nothing.
    ''' </summary>
    Private Sub setdtadr(ByVal strflsep As String)
        Try
            Dim arr() As String
            Dim stradr As String = ""
            If strflsep = "" Then
                Exit Sub
            End If
            ' Only the start of the whole string is checked. Later ids are not tested for the
            ' prefix.
            If Not strflsep.StartsWith("AD") Then
                Exit Sub
            End If
            arr = strflsep.Split(",")
            Dim drw As DataRow
            For Each str As String In arr
                ' Find needs a primary key on dtADR. An id with no row leaves drw Nothing and
                ' is skipped.
                drw = dtADR.Rows.Find(str.Trim)
                If drw Is Nothing Then Continue For
                drw("ADRbln") = True
                If Not (stradr = "") Then
                    stradr = stradr & ", " & drw("ADRName")
                Else
                    stradr = drw("ADRName")
                End If

            Next
            ' Accepting changes keeps the ticks from counting as pending edits in dtADR.
            dtADR.AcceptChanges()
            popADR.EditValue = stradr
            popADR.ToolTip = stradr
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds one row per barcode type, 17 in total, so arrbrcd must hold at least 17 names. Rows are
    ''' appended to whatever dtBarcode already contains.
    ''' </summary>
    Private Sub FillDTBarcode()
        Dim drw As DataRow
        Dim allowGroup As Integer
        Dim arrbrcdcode() As String
        ' Stored barcode ids are read only when separation mode 2 is selected. In any other mode
        ' arrbrcdcode stays unset and every row is unticked.
        If rdgFlSep.SelectedIndex = 2 Then
            arrbrcdcode = strFlSepOption.Split(",")
        End If
        Dim strbrcd As String

        Dim i As Integer = 0
        allowGroup = 0
        Do
            drw = dtBarcode.NewRow
            If rdgFlSep.SelectedIndex = 2 Then
                ' The name in arrbrcd(i) must match a name known to setBarcode exactly, or it is
                ' treated as id "0".
                drw(0) = setBarcode(arrbrcdcode, arrbrcd(i))
            Else
                drw(0) = False
            End If

            ' The row id is the position in arrbrcd, not the numeric id used by setBarcode.
            drw(1) = i
            drw(2) = arrbrcd(i)

            If i Mod 5 = 0 Then
                allowGroup = 0
            End If

            ' strbrcd starts as Nothing, which VB compares equal to "", so the first ticked name
            ' is taken alone. Later names are joined with "," and no space.
            If drw(0) = True Then
                If strbrcd = "" Then
                    strbrcd = drw(2)
                Else
                    strbrcd = strbrcd & "," & drw(2)
                End If
            End If
            allowGroup = allowGroup + 1
            dtBarcode.Rows.Add(drw)
            i += 1
        Loop Until i = 17

        ' With nothing ticked, the popup value and tooltip are set to Nothing.
        popBarcode.EditValue = strbrcd
        popBarcode.ToolTip = strbrcd
    End Sub
End Class
End Namespace
