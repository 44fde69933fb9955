' Event handlers for a scan-settings form that keep two grid-backed pick lists (ADR entries in
' dtADR, barcodes in dtBarcode) in step with their popup editors and "select all" check boxes.
' They also switch the automatic file-naming controls on and off. Selections are kept as
' module-level strings: strselection holds ADR names, strADRIDSelection holds their IDs with an
' optional "<count" suffix, and strBarcdSel holds barcode texts. Each handler rebuilds these
' strings from the grids' check columns. The flag blncheckboxchecked stops programmatic changes to
' the "select all" box from overwriting every row.
Imports DvPDFServiceNameSpace
Imports DevExpress.XtraTab
Imports System.Data.SqlClient
Imports GdPicture
Imports System.Runtime.InteropServices
Imports GalbeRio
Imports System.ServiceProcess
Imports VB = Microsoft.VisualBasic
Imports VSPDFEditorX
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils

Namespace ZenvaVan
Partial Public Class frmScanSettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Asks for confirmation, then deletes the focused ADR row twice: first in the database through
    ''' the DELETEADR stored procedure, keyed by ADRID, and then in the local dtADR table. The ADR
    ''' selection text is then rebuilt from whatever rows remain ticked.
    ''' </summary>
    Private Sub repPicDel_Click(sender As System.Object, e As System.EventArgs) Handles repPicDel.Click, repPicDel.KeyPress
        Try
            Select Case XtraMessageBox.Show(MainModule.Message("A278"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Dim strADRID As String
                    strADRID = gvADR.GetRowCellValue(gvADR.FocusedRowHandle, "ADRID")

                    Dim ArrPara As New ArrayList
                    Dim ArrVal As New ArrayList

                    ArrPara.Add("ADRID")
                    ArrVal.Add(strADRID)

                    OBJDB.storeProcedureNonQuery("DELETEADR", ArrPara, ArrVal)
                    Dim dr As DataRow
                    ' Rows.Find searches by the table's primary key, so this lookup depends on
                    ' ADRID being that key; a Nothing result simply skips the local removal.
                    dr = dtADR.Rows.Find(strADRID)
                    If Not (dr Is Nothing) Then
                        dtADR.Rows.Remove(dr)
                        ' AcceptChanges commits the removal so the row does not remain in the
                        ' table as a pending deletion.
                        dtADR.AcceptChanges()
                    End If

                    ' The selection is rebuilt from scratch, so any "<count" suffix added by
                    ' SpnADR_EditValueChanged is dropped here until the spinner changes again.
                    strselection = ""
                    strADRIDSelection = ""

                    ' Walks row handles 0 to Count-1; for example, rows A and C ticked out of A,
                    ' B, C give names "A, C" and IDs joined with a bare comma, such as "1,3".
                    For i As Int16 = 0 To dtADR.Rows.Count - 1
                        If gvADR.GetRowCellValue(i, "ADRbln") = True Then
                            If strselection <> "" Then
                                strselection = strselection & ", " & gvADR.GetRowCellValue(i, "ADRName")
                                strADRIDSelection = strADRIDSelection & "," & gvADR.GetRowCellValue(i, "ADRID")
                            Else
                                strselection = gvADR.GetRowCellValue(i, "ADRName")
                                strADRIDSelection = gvADR.GetRowCellValue(i, "ADRID")
                            End If
                        End If
                    Next
                    popADR.EditValue = strselection
                    popADR.ToolTip = strselection
            End Select

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the barcode popup produces its value: it joins the texts from column index 2 of
    ''' every ticked row with ", " and hands that string back as the editor's value.
    ''' </summary>
    Private Sub popBarcode_QueryResultValue(sender As Object, e As DevExpress.XtraEditors.Controls.QueryResultValueEventArgs) Handles popBarcode.QueryResultValue
        Try
            strBarcdSel = ""
            ' Closing the editor and updating the current row commit a pending check-box click, so
            ' the most recent tick is counted in the loop below.
            gvbarcode.CloseEditor()
            gvbarcode.UpdateCurrentRow()
            For i As Int16 = 0 To dtBarcode.Rows.Count - 1
                If gvbarcode.GetRowCellValue(i, gvbarcode.Columns("BARbln")) = True Then
                    If strBarcdSel <> "" Then
                        strBarcdSel = strBarcdSel & ", " & gvbarcode.GetRowCellValue(i, gvbarcode.Columns(2))
                    Else
                        strBarcdSel = gvbarcode.GetRowCellValue(i, gvbarcode.Columns(2))
                    End If
                End If
            Next

            e.Value = strBarcdSel
            popBarcode.ToolTip = strBarcdSel
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the string built in QueryResultValue after the popup closes, so the edit value
    ''' and its tooltip match the last computed selection.
    ''' </summary>
    Private Sub popBarcode_Closed(sender As Object, e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles popBarcode.Closed
        Try
            popBarcode.EditValue = strBarcdSel
            popBarcode.ToolTip = strBarcdSel
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub Label23_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' "Select all" for barcodes sets column 0 of every row to the box's state. The
    ''' blncheckboxchecked guard skips this when chk_CheckStateChanged is only syncing the box,
    ''' which would otherwise clear every row after a single untick.
    ''' </summary>
    Private Sub chkSelBrcd_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSelBrcd.CheckedChanged
        Try
            If blncheckboxchecked = False Then
                If chkSelBrcd.Checked = True Then
                    For Each dr As DataRow In dtBarcode.Rows
                        dr(0) = True
                    Next
                Else
                    For Each dr As DataRow In dtBarcode.Rows
                        dr(0) = False
                    Next
                End If
                ' AcceptChanges marks the bulk edits as unchanged, so the table holds no pending
                ' modifications from the toggle.
                dtBarcode.AcceptChanges()
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' "Select all" for ADR entries ticks or unticks column 0 of every row. It has no guard flag,
    ''' so any change to chkSelADR rewrites all rows.
    ''' </summary>
    Private Sub CheckEdit1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSelADR.CheckedChanged
        Try
            If chkSelADR.Checked = True Then
                For Each dr As DataRow In dtADR.Rows
                    dr(0) = True
                Next
            Else
                For Each dr As DataRow In dtADR.Rows
                    dr(0) = False
                Next
            End If
            dtADR.AcceptChanges()
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Syncs the barcode "select all" box after a row check box changes. An untick always clears
    ''' it, while a tick sets it only when every row is ticked.
    ''' </summary>
    Private Sub chk_CheckStateChanged(sender As System.Object, e As System.EventArgs) Handles chkBrcd.CheckStateChanged
        Try
            Dim count As Integer = 0
            Dim chk As CheckEdit
            chk = sender
            If chk.Checked = False Then
                blncheckboxchecked = True
                chkSelBrcd.Checked = False
                blncheckboxchecked = False
            Else
                ' Counts ticked rows from the top and stops at the first unticked one, so count
                ' equals Rows.Count only when all rows are ticked. For example, with states T, F,
                ' T the count is 1 out of 3, so the box stays clear. An empty table gives 0 = 0,
                ' which sets the box.
                For Each dr As DataRow In dtBarcode.Rows
                    If dr(0) = True Then
                        count += 1
                    Else
                        Exit For
                    End If

                Next
                ' The flag is raised around the assignment so chkSelBrcd_CheckedChanged does not
                ' push the new state back onto every row.
                blncheckboxchecked = True
                If count = dtBarcode.Rows.Count Then
                    chkSelBrcd.Checked = True
                Else
                    chkSelBrcd.Checked = False
                End If
                blncheckboxchecked = False
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only once the settings are loaded or the form is in edit mode. Turning auto-naming on
    ''' enables the naming parts (only when editing) and revalidates the name. Turning it off
    ''' disables the parts and resets them to defaults.
    ''' </summary>
    Private Sub ChkAutoFile_CheckedChanged(sender As Object, e As System.EventArgs) Handles ChkAutoFile.CheckedChanged
        Try
            If (blnscansetting_loaded Or blnedit) Then
                If ChkAutoFile.Checked = True Then
                    txtFlNmPreview.ForeColor = Color.Black
                    If blnedit = True Then
                        cmbPrefix.Enabled = True
                        cmbSuffix.Enabled = True
                        txtFlNmText.Enabled = True

                        lblsuffix.Enabled = True
                        lblText.Enabled = True
                        lblDatefrmt.Enabled = True
                        lblCntrVal.Enabled = True
                        lblPrefx.Enabled = True
                        Enable_Disable_cmbdate_SpnAutoNum()
                        ' When the date-format list is enabled but has nothing chosen, the first
                        ' format is picked so the preview has a valid date part.
                        If cmbDateFormat.Enabled = True AndAlso cmbDateFormat.SelectedIndex = -1 Then
                            cmbDateFormat.SelectedIndex = 0
                        End If
                        txtFlNmPreview.Enabled = True
                    End If

                    validateCustomName(False)
                Else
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

                    ' Reset defaults: prefix at index 0, suffix at index 4, no date format,
                    ' counter 0, and the error label hidden.
                    cmbPrefix.SelectedIndex = 0
                    txtFlNmText.Text = ""
                    cmbSuffix.SelectedIndex = 4
                    cmbDateFormat.SelectedIndex = -1
                    spnAutoIncr.EditValue = 0
                    lblError.Visible = False

                End If
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the ADR ID list in the form "ids&lt;count", where count is the spinner value. For
    ''' example, "3,7" with the spinner at 2 becomes "3,7&lt;2"; changing the spinner to 5 splits on
    ''' "&lt;" and yields "3,7&lt;5".
    ''' </summary>
    Private Sub SpnADR_EditValueChanged(sender As Object, e As System.EventArgs) Handles SpnADR.EditValueChanged
        Try
            If strADRIDSelection <> "" Then
                If strADRIDSelection.Contains("<") Then
                    Dim arrplt() As String
                    arrplt = strADRIDSelection.Split("<"c)
                    strADRIDSelection = arrplt(0) & "<" & SpnADR.EditValue
                Else
                    strADRIDSelection = strADRIDSelection & "<" & SpnADR.EditValue
                End If
            Else
                ' With no IDs yet and the form in edit mode, the selection is first rebuilt from
                ' the grid. The count is appended only if something is ticked, so an empty
                ' selection stays "".
                If blnedit = True Then
                    strselection = ""
                    strADRIDSelection = ""
                    gvADR.CloseEditor()
                    gvADR.UpdateCurrentRow()
                    For i As Int16 = 0 To dtADR.Rows.Count - 1
                        If gvADR.GetRowCellValue(i, "ADRbln") = True Then
                            If strselection <> "" Then
                                strselection = strselection & ", " & gvADR.GetRowCellValue(i, "ADRName")
                                strADRIDSelection = strADRIDSelection & "," & gvADR.GetRowCellValue(i, "ADRID")
                            Else
                                strselection = gvADR.GetRowCellValue(i, "ADRName")
                                strADRIDSelection = gvADR.GetRowCellValue(i, "ADRID")
                            End If
                        End If
                    Next
                    If strADRIDSelection <> "" Then
                        strADRIDSelection = strADRIDSelection & "<" & SpnADR.EditValue.ToString()
                    End If
                End If
            End If
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the new-ADR dialog modally and hands it the same dtADR table that backs the ADR grid.
    ''' </summary>
    Private Sub HlinkAdd_Click(sender As Object, e As System.EventArgs) Handles HlinkAdd.Click
        objfrmNewADR = New frmNewADR(dtADR)
        Try
            objfrmNewADR.ShowDialog()
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
