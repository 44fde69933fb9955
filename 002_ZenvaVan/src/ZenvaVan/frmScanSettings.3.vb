' Edits one scan setting at a time and keeps a caller-owned DataTable of settings in step with the
' database. The parameterised constructor receives that table, the current id and an ADR table.
' CopyFrom starts a new setting from a dialog, and Save_ScanSetting turns the controls into a row
' and stores it. The shared field scanid tells the two apart: "-1" means the next save inserts,
' and any other value means it updates that id. After a save, the buttons are re-enabled according
' to the lock, owner and admin state.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports System.Collections
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports System.Data
Imports System.ServiceProcess
Imports GalbeRio
Namespace ZenvaVan
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    Dim blnformloaded As Boolean = False
    Dim blnscansetting_loaded As Boolean = False
    Private WithEvents repPicImg As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private WithEvents repPicEdit As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private WithEvents repPicDel As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private WithEvents chk As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Private WithEvents txtName As New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Private WithEvents chkBrcd As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Public intSkpblnPgThResh As String
    Public intChkThresh As String
    Public intContrast As String
    Public intBrightness As String
    Public blnrename As Boolean = False
    Public blnedit As Boolean = False
    ''' <summary>
    ''' The constructor replaces this with the caller's table, so later row changes also show up in
    ''' the caller's reference.
    ''' </summary>
    Dim dtADR As New DataTable
    ''' <summary>
    ''' Points at the caller's settings table after construction, so rows that Save_ScanSetting adds
    ''' or removes are visible to the caller too.
    ''' </summary>
    Dim dtscanSetting As New DataTable
    ''' <summary>
    ''' Filled by addBrcdItems, which appends without clearing, so each extra call adds the same
    ''' names again.
    ''' </summary>
    Dim arrbrcd As New ArrayList
    Dim dtBarcode As New DataTable
    Dim blncheckboxchecked As Boolean = False
    ''' <summary>
    ''' Hides the lock picture, lock checkbox and security label; only the parameterised constructor
    ''' calls it, so the parameterless one leaves them as designed.
    ''' </summary>
    Private Sub AppyZenvaVan4()
        picLock.Visible = False
        chkLocked.Visible = False
        lblSecurity.Visible = False

    End Sub
    ''' <summary>
    ''' Runs only when the new-settings dialog returns OK. It switches from the lookup to the name
    ''' text box, takes the chosen source id, applies defaults when the source is "-1" and leaves
    ''' only Save and Cancel enabled.
    ''' </summary>
    Private Sub CopyFrom()
        Try
            objfrmnewscansettings = New frmNewScanSettings
            If objfrmnewscansettings.ShowDialog = Windows.Forms.DialogResult.OK Then
                spnBatBlnkPg.Enabled = False
                spnPgs.Enabled = False
                popBarcode.Enabled = False
                popADR.Enabled = False
                txtScanSetting.Visible = True
                lkpscansettings.Visible = False

                ' The lookup keeps the source id while it is hidden, and the typed name goes into
                ' txtScanSetting, which Save_ScanSetting reads for new records.
                scanid = CStr(objfrmnewscansettings.lkpscansettings.EditValue)
                lkpscansettings.EditValue = scanid
                txtScanSetting.Text = objfrmnewscansettings.txtnName.Text
                If scanid = "-1" Then
                    setdefaultvalues()
                End If
                ' Reset after the source id is used, so Save_ScanSetting takes the insert path and
                ' gets a fresh id even when copying an existing setting.
                scanid = "-1"
                Enable_All()
                chkLocked.Enabled = True
                blnedit = True
                btnnew.Enabled = False
                btnDelete.Enabled = False
                btnEdit.Enabled = False
                btnClose.Enabled = False
                btnSave.Enabled = True
                btnCancel.Enabled = True

            End If
        Catch ex As Exception
            ' Errors are logged and only shown when show_error is set; the form stays in its
            ' previous button state.
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString())
            End If
        End Try

    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Links the form to the caller's tables and current id before anything is loaded;
    ''' dsscansetting is the table that Save_ScanSetting later edits.
    ''' </summary>
    Public Sub New(ByVal scanid1 As String, ByRef dsscansetting As DataTable, ByRef dtadr1 As DataTable)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtscanSetting = dsscansetting
        scanid = scanid1
        dtADR = dtadr1
        AppyZenvaVan4()
    End Sub
    Private Sub Save_ScanSetting()
        Try
            Dim drscansetting As DataRow
            ' sColumns and sValues pair by position with the stored procedure parameters, so any
            ' field added here needs a matching entry at the same place in the sValues list below.
            Dim sColumns As New ArrayList
            Dim sValues As New ArrayList
            ' The row stays detached from the table until the stored procedure succeeds, so a
            ' failed call leaves dtscanSetting untouched.
            drscansetting = dtscanSetting.NewRow

            sColumns.Add("SID")
            sColumns.Add("SNM")
            sColumns.Add("SMD")
            sColumns.Add("SQU")
            sColumns.Add("SPR")
            sColumns.Add("SFL")
            sColumns.Add("SDR")
            sColumns.Add("SKP")
            sColumns.Add("SAD")
            sColumns.Add("SDPLX")
            sColumns.Add("STHR")
            sColumns.Add("SBRI")
            sColumns.Add("SCONT")
            sColumns.Add("SPI")
            sColumns.Add("SRBRD")
            sColumns.Add("SRWBRD")
            sColumns.Add("SNEG")
            sColumns.Add("SOCR")
            sColumns.Add("SFLSEP")
            sColumns.Add("SOPT")
            sColumns.Add("SDEF")
            sColumns.Add("SFLNMCNTR")
            sColumns.Add("SLCK")
            sColumns.Add("SOWNER")
            If scanid = "-1" Then
                ' For a new setting, the id comes from GETMAXNO and the name from the text box
                ' that CopyFrom shows; the border columns keep the table's column defaults.
                drscansetting("Scan_Setting_ID") = GETMAXNO("Scan_Setting_ID", "SCANSETTING", "SC", 6)
                drscansetting("ScanSettingName") = txtScanSetting.Text
            Else
                drscansetting("Scan_Setting_ID") = lkpscansettings.EditValue

                drscansetting("ScanSettingName") = lkpscansettings.Text
                ' No control sets the border removal values: an edit keeps the stored ones.
                Dim drStored As DataRow = dtscanSetting.Rows.Find(lkpscansettings.EditValue)
                ' Rows.Find needs a primary key on dtscanSetting; if the id is not found, drStored
                ' is Nothing and the indexing throws into the Catch below.
                drscansetting("Rmv_Blk_Brdr") = drStored("Rmv_Blk_Brdr")
                drscansetting("Rmv_Wht_Brdr") = drStored("Rmv_Wht_Brdr")
            End If
            drscansetting("ScanMode") = cmbscanmode.SelectedItem
            drscansetting("Quality") = cmbquality.SelectedItem
            drscansetting("PaperSize") = cmbpapersize.SelectedItem
            drscansetting("FileFormat") = cmbfileformat.SelectedItem

            ' The first option of rdgFeeder is stored as "1" and any other option as "0".
            If rdgFeeder.SelectedIndex = 0 Then
                drscansetting("Feeder") = "1"
            Else
                drscansetting("Feeder") = "0"
            End If

            ' A disabled option is stored as -1 instead of its spinner value; Threshold,
            ' Brightness and Contrast use the same sentinel below.
            If chkSkipBlnkPg.Checked = True Then
                drscansetting("SkipBlankPageThresh") = spnblnkpg.EditValue
            Else
                drscansetting("SkipBlankPageThresh") = -1
            End If

            If chkautodeskew.Checked = True Then
                drscansetting("AutoDeskew") = "1"
            Else
                drscansetting("AutoDeskew") = "0"
            End If

            If chkduplex.Checked = True Then
                drscansetting("DuplexScanning") = "1"
            Else
                drscansetting("DuplexScanning") = "0"
            End If

            If chkThreshold.Checked = True Then
                drscansetting("Threshold") = spnthreshold.EditValue
            Else
                drscansetting("Threshold") = -1
            End If

            If chkBrit_Contr.Checked = True Then
                drscansetting("Brightness") = spnbrightness.EditValue
                drscansetting("Contrast") = spncontrast.EditValue
            Else
                drscansetting("Brightness") = -1
                drscansetting("Contrast") = -1
            End If

            If chkHdIndi.Checked = True Then
                drscansetting("Prog_Indicator") = "1"
            Else
                drscansetting("Prog_Indicator") = "0"
            End If

            If chkNeg.Checked = True Then
                drscansetting("Negate") = "1"
            Else
                drscansetting("Negate") = "0"
            End If

            If chkOCR.Checked = True Then
                drscansetting("OCR") = "1"
            Else
                drscansetting("OCR") = "0"
            End If


            ' File_Septr holds the chosen option's index (0 to 3), and Option holds the value that
            ' goes with it. For example, index 1 stores the page count from spnPgs.
            If chkfilesep.Checked = True Then
                drscansetting("File_Septr") = rdgFlSep.SelectedIndex
                ' intFlSepr and strFlSepOption are shared fields that change here, before the
                ' stored procedure runs, so they keep the new values even if the save later fails.
                intFlSepr = CInt(drscansetting("File_Septr"))
                If rdgFlSep.SelectedIndex = 0 Then
                    drscansetting("Option") = spnBatBlnkPg.EditValue
                ElseIf rdgFlSep.SelectedIndex = 1 Then
                    drscansetting("Option") = spnPgs.EditValue
                ElseIf rdgFlSep.SelectedIndex = 2 Then
                    ' If popBarcode has no value, ToString throws, and the save ends in the Catch.
                    drscansetting("Option") = setBarcode(popBarcode.EditValue.ToString())
                    strFlSepOption = CStr(drscansetting("Option"))
                ElseIf rdgFlSep.SelectedIndex = 3 Then
                    drscansetting("Option") = strADRIDSelection
                End If
            Else
                drscansetting("File_Septr") = -1
                intFlSepr = CInt(drscansetting("File_Septr"))
                ' With separation off, both columns hold -1.
                drscansetting("Option") = -1
            End If

            If ChkAutoFile.Checked = True Then
                ' Fields are joined with "<" as prefix index, text, suffix index and date-format
                ' index. For example, prefix 1, text "Inv", suffix 0 and date 2 give "1<Inv<0<2";
                ' a combo with no selection contributes "-1".
                Dim strDefName As String = cmbPrefix.SelectedIndex & "<"
                strDefName = strDefName & txtFlNmText.Text & "<"
                strDefName = strDefName & cmbSuffix.SelectedIndex & "<"
                strDefName = strDefName & cmbDateFormat.SelectedIndex
                drscansetting("Def_File_Name") = strDefName
                drscansetting("File_Name_Counter") = spnAutoIncr.EditValue
            Else
                drscansetting("Def_File_Name") = "-1"
                drscansetting("File_Name_Counter") = "-1"
            End If


            If chkLocked.Checked = True Then
                drscansetting("Locked") = 1
            Else
                drscansetting("Locked") = 0
            End If

            ' A new setting is owned by the current user, and an edit keeps the stored owner in
            ' strownerScan_Setting.
            If scanid = "-1" Then
                drscansetting("Owner") = strUserId
            Else
                drscansetting("Owner") = strownerScan_Setting
            End If

            ' Same order as sColumns above.
            sValues.Add(drscansetting("Scan_Setting_ID"))
            sValues.Add(drscansetting("ScanSettingName"))
            sValues.Add(drscansetting("ScanMode"))
            sValues.Add(drscansetting("Quality"))
            sValues.Add(drscansetting("PaperSize"))
            sValues.Add(drscansetting("FileFormat"))
            sValues.Add(drscansetting("Feeder"))
            sValues.Add(drscansetting("SkipBlankPageThresh"))
            sValues.Add(drscansetting("AutoDeskew"))
            sValues.Add(drscansetting("DuplexScanning"))
            sValues.Add(drscansetting("Threshold"))
            sValues.Add(drscansetting("Brightness"))
            sValues.Add(drscansetting("Contrast"))
            sValues.Add(drscansetting("Prog_Indicator"))
            sValues.Add(drscansetting("Rmv_Blk_Brdr"))
            sValues.Add(drscansetting("Rmv_Wht_Brdr"))
            sValues.Add(drscansetting("Negate"))
            sValues.Add(drscansetting("OCR"))
            sValues.Add(drscansetting("File_Septr"))
            sValues.Add(drscansetting("Option"))
            sValues.Add(drscansetting("Def_File_Name"))
            sValues.Add(drscansetting("File_Name_Counter"))
            sValues.Add(drscansetting("Locked"))
            sValues.Add(drscansetting("Owner"))

            ' The stored procedure runs before the shared table and scanid are changed. If the
            ' call throws, both keep their old values, Disable_All and the button updates below
            ' are skipped, and the error goes on to the Save button.
            If scanid = "-1" Then
                objDB.storeProcedureNonQuery("ADDSCANSETTING", sColumns, sValues)
                ' From now on scanid holds the stored id, so a second save without CopyFrom runs
                ' UPDATESCANSETTING for this record.
                scanid = CStr(drscansetting("Scan_Setting_ID"))
                dtscanSetting.Rows.Add(drscansetting)
                lkpscansettings.Visible = True
                lkpscansettings.EditValue = scanid
                txtScanSetting.Visible = False
            Else
                objDB.storeProcedureNonQuery("UPDATESCANSETTING", sColumns, sValues)
                ' Index 0 is used as the key, so Scan_Setting_ID must be the table's first column
                ' for this Find to hit the old row.
                dtscanSetting.Rows.Remove(dtscanSetting.Rows.Find(drscansetting(0)))

                ' Commits every pending change in the table, so only the replacement row added
                ' next is in the Added state.
                dtscanSetting.AcceptChanges()
                dtscanSetting.Rows.Add(drscansetting)
                ' drLkpup would otherwise still refer to the row just removed.
                drLkpup = dtscanSetting.Rows.Find(drscansetting(0))
            End If
            ' When auto naming is off, the naming controls are reset so that stale values are not
            ' shown next to the stored "-1".
            If ChkAutoFile.Checked = False Then
                cmbPrefix.SelectedIndex = -1
                txtFlNmText.Text = ""
                cmbSuffix.SelectedIndex = -1
                cmbDateFormat.SelectedIndex = -1
                spnAutoIncr.EditValue = 0
            End If
            Disable_All()
            btnClose.Enabled = True
            ' Edit is allowed when the setting is unlocked, or when it is locked and the user is
            ' the owner or an admin. For example, a locked setting and a non-owner, non-admin user
            ' disable both buttons.
            If (chkLocked.Checked = True And (strUserId = strownerScan_Setting Or blnIsAdmin = True)) Or chkLocked.Checked = False Then
                btnEdit.Enabled = True

                ' Delete is only turned on here; for an unlocked setting and a non-owner,
                ' non-admin user it keeps its previous state.
                If strUserId = strownerScan_Setting Or blnIsAdmin = True Then
                    btnDelete.Enabled = True
                End If

            Else
                btnEdit.Enabled = False
                btnDelete.Enabled = False
            End If

            btnnew.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString())
            End If
            ' Rethrows the original exception after logging, so the caller can tell the save
            ' failed and keep its own state.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Appends 17 barcode type names to arrbrcd.
    ''' </summary>
    Private Sub addBrcdItems()
        Try
            arrbrcd.Add("Code 39")
            arrbrcd.Add("Code 93")
            arrbrcd.Add("Industrial 2 of 5")
            arrbrcd.Add("Inverted 2 of 5")
            arrbrcd.Add("Interleaved 2 of 5")
            arrbrcd.Add("Matrix 2 of 5")
            arrbrcd.Add("Codeabar")
            arrbrcd.Add("Bcd Matrix")
            arrbrcd.Add("DataLogic 2 of 5")
            arrbrcd.Add("Code 128")
            arrbrcd.Add("EAN 8")
            arrbrcd.Add("EAN 13")
            arrbrcd.Add("EAN 128")
            arrbrcd.Add("UPC Version A")
            arrbrcd.Add("UPC Version E")
            arrbrcd.Add("ADD 2")
            arrbrcd.Add("ADD 5")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks only on closes with DialogResult OK and auto naming on. The close is cancelled when
    ''' blncustomfilename is True after validateCustomName(True); if validation throws, the error is
    ''' logged and the form closes.
    ''' </summary>
    Private Sub ScanSettings_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                If ChkAutoFile.Checked = True Then
                    validateCustomName(True)
                    If blncustomfilename = True Then

                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString())
            End If
        End Try

    End Sub
End Class
End Namespace
