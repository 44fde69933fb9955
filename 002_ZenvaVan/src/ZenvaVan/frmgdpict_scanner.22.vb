' Partial form code that drives the batch-location tree, keeps per-document profile data in step
' with the simple and batch edit panels, and builds generated file names for scanned documents.
' Tree nodes are filled lazily on first expand, and the first column is refitted after every
' expand or collapse. Focusing a node checks the new-file right, records its folder id in the
' shared strfolderid field, loads sections and lookup data, then saves the current profile values.
' Each edit handler re-saves one document's profile through setFiledetailsprofiledata, gated by
' blnscanProf and, on the batch side, blnupdating. setFileName and setdefaultFileName combine
' date, counter, user and machine parts chosen by iprefix, isuffix and idateformat.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Collections
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports GdPicture
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO.Compression
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Treeview Events  on batch Form "

    ''' <summary>
    ''' Refits the first column after a collapse so its width matches only the nodes still shown,
    ''' not hidden children.
    ''' </summary>
    Private Sub trvBatLocation_AfterCollapse(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvBatLocation.AfterCollapse
        Try

            trvBatLocation.BestFitVisibleOnly = True
            Me.trvBatLocation.Columns(0).BestFit()


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads a node's children on demand, just before it opens for the first time.
    ''' </summary>
    Private Sub trvBatLocation_BeforeExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeExpandEventArgs) Handles trvBatLocation.BeforeExpand
        Try
            ' A node that already has a child was filled earlier, so it is not loaded again. Only
            ' empty nodes trigger a load.
            If e.Node.FirstNode Is Nothing Then
                ' Level 0 nodes get their children from Filldrawer_Batch; every deeper node uses
                ' FillFolder_Batch.
                If e.Node.Level = 0 Then
                    Filldrawer_Batch(e.Node)
                Else
                    FillFolder_Batch(e.Node)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' On a focus change, checks the new-file right on the node. If allowed, it loads the folder's
    ''' sections and lookup data and stores the current batch fields as the first selected
    ''' document's profile. If refused, it warns and moves focus back to the "DV" node.
    ''' </summary>
    Private Sub trvBatLocation_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvBatLocation.FocusedNodeChanged
        Dim row As DataRow
        ' This local shadows the form field of the same name; the field is only updated through
        ' Me.strfolderid further down.
        Dim strfolderid As String
        Dim al As New ArrayList()
        Try
            ' While blnupdating is set, focus changes are ignored so that nothing is loaded or
            ' saved.
            If blnupdating = True Then
                Exit Sub
            End If
            ' A node with an empty Path has no folder behind it, so it is skipped.
            If e.Node("Path") = "" Then
                Exit Sub
            End If
            ' For a path such as "root\sub\ABCDEFGHIJ_Reports", the last segment's first ten
            ' characters ("ABCDEFGHIJ") become the folder id; that segment must be at least ten
            ' characters long. A path without a backslash is used whole.
            If e.Node("Path").ToString().Contains("\") Then
                strfolderid = System.IO.Path.GetFileName(CStr(e.Node("Path"))).ToString.Substring(0, 10)
            Else
                strfolderid = CStr(e.Node("Path"))
            End If
            ' While the tree is being filled, the handler stops here, before any permission check
            ' or lookup runs.
            If blntrvfilling = True Then
                Exit Sub
            End If
            ' The node's SEID and OWNERID columns are passed as the security and owner ids for the
            ' NEWFILE right check.
            If FileFolderRight(CStr(e.Node("SEID")), CStr(e.Node("OWNERID")), RIGHT.NEWFILE, Nothing, Nothing) = True Then
                If e.Node("Path").ToString() <> "" Then
                    GetSection_Batch(CStr(e.Node("Path")))
                    ' The section list is filled before the shared folder id and lookup data
                    ' change, so all three describe the same node.
                    Me.strfolderid = strfolderid
                    profpropbat.GetLookupData(Me.strfolderid, False)
                End If
                ' Only the first selected scanned document is updated, using the values now in the
                ' batch name, section and description fields.
                If blnscanProf = True Then
                    al = dvScan.GetSelectedDocInfo
                    If al.Count > 0 Then
                        row = CType(al(0), DataRow)
                        Dim trvfolderid As String
                        ' The "DV" node has no folder path of its own, so the stored folder id is
                        ' used in its place.
                        If trvBatLocation.FocusedNode("Path") = "DV" Then
                            trvfolderid = Me.strfolderid
                        Else
                            trvfolderid = CStr(trvBatLocation.FocusedNode("Path"))
                        End If
                        profpropbat.setFiledetailsprofiledata(CStr(row("DocId")), txtBatName.Text, trvfolderid, CStr(lkpBatSection.EditValue), CStr(txtBatDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                    End If
                End If
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Focus returns to the "DV" node when the user lacks the new-file right on the
                ' chosen node.
                setTreeFocusNode("DV")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the current folder, section and description either to every scanned document or only
    ''' to the selected ones. The scope depends on the button's current caption text.
    ''' </summary>
    Private Sub btnApplyToAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApplyToAll.Click
        Try
            Dim trvfolderid As String
            Dim mdocid As String
            If trvBatLocation.FocusedNode("Path") = "DV" Then
                trvfolderid = strfolderid
            Else
                trvfolderid = CStr(trvBatLocation.FocusedNode("Path"))
            End If
            ' The caption text alone picks the scope. Any caption other than this exact string
            ' applies only to the selected documents.
            If btnApplyToAll.Text.Trim() = "Apply to All Files" Then
                ' Each row of the Master table is one scanned document keyed by DocId.
                For Each lm As DataRow In dsscan.Tables("Master").Rows
                    mdocid = Nothing
                    ' Reuses each document's file name already stored in FileDetails, matched by
                    ' Val equal to DocId. If several rows match, the first Value is taken. If none
                    ' match, mdocid stays Nothing.
                    Dim qrflnm = From lk In profpropbat.dsFl_Prof.Tables("FileDetails") Where lk.Field(Of String)("Val") = lm("DocId") Select lk.Field(Of String)("Value")
                    For Each st As String In qrflnm
                        mdocid = st
                        Exit For
                    Next
                    profpropbat.setFiledetailsprofiledata(CStr(lm("DocId")), mdocid, trvfolderid, CStr(lkpBatSection.EditValue), CStr(txtBatDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                Next
            Else
                ' Same per-document update as above, limited to the rows the scan viewer reports
                ' as selected.
                For Each lm As DataRow In dvScan.GetSelectedDocInfo
                    mdocid = Nothing
                    Dim qrflnm = From lk In profpropbat.dsFl_Prof.Tables("FileDetails") Where lk.Field(Of String)("Val") = lm("DocId") Select lk.Field(Of String)("Value")
                    For Each st As String In qrflnm
                        mdocid = st
                        Exit For
                    Next
                    profpropbat.setFiledetailsprofiledata(CStr(lm("DocId")), mdocid, trvfolderid, CStr(lkpBatSection.EditValue), CStr(txtBatDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

#End Region

#Region " Simple Profiling   "

    ''' <summary>
    ''' Checks the simple-profile file name and, if valid, saves it with the section and description
    ''' as the profile of the first Master row.
    ''' </summary>
    Private Sub txtSimFlNm_EditValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtSimFlNm.EditValueChanged
        Dim al As New ArrayList()
        Try
            ' These are the characters Windows forbids in file names. Any one of them brings up
            ' the message and returns focus to the box, and nothing is saved.
            If txtSimFlNm.Text.Contains("|") Or txtSimFlNm.Text.Contains("/") Or txtSimFlNm.Text.Contains("\") Or txtSimFlNm.Text.Contains(":") Or txtSimFlNm.Text.Contains("?") _
              Or txtSimFlNm.Text.Contains("*") Or txtSimFlNm.Text.Contains("<") Or txtSimFlNm.Text.Contains(">") Or txtSimFlNm.Text.Contains("""") Then
                XtraMessageBox.Show(Me, Message("A305") & " - /\"":*?<>|", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSimFlNm.Focus()
                Exit Sub
            End If
            If blnscanProf = True Then
                ' Unlike the other simple-panel handlers, this one uses the first Master row
                ' rather than the viewer's selection. It does nothing if no document has been
                ' scanned.
                If dsscan.Tables("Master").Rows.Count > 0 Then
                    Dim row As DataRow
                    row = dsscan.Tables("Master").Rows(0)
                    PropProfSim.setFiledetailsprofiledata(CStr(row("DocId")), txtSimFlNm.Text, strfolderid, CStr(lkpSimSection.EditValue), CStr(txtSimDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the section changes, the first selected document's simple profile is saved again with
    ''' the current name, folder and description.
    ''' </summary>
    Private Sub lkpSimSection_EditValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles lkpSimSection.EditValueChanged
        Dim al As New ArrayList()
        Try

            If blnscanProf = True Then
                al = dvScan.GetSelectedDocInfo
                If al.Count > 0 Then
                    Dim row As DataRow
                    row = CType(al(0), DataRow)
                    PropProfSim.setFiledetailsprofiledata(CStr(row("DocId")), txtSimFlNm.Text, strfolderid, CStr(lkpSimSection.EditValue), CStr(txtSimDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the description changes, the first selected document's simple profile is saved again.
    ''' This matches the section handler above.
    ''' </summary>
    Private Sub txtSimDesc_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSimDesc.EditValueChanged
        Dim al As New ArrayList()
        Try
            If blnscanProf = True Then
                al = dvScan.GetSelectedDocInfo
                If al.Count > 0 Then
                    Dim row As DataRow
                    row = CType(al(0), DataRow)
                    PropProfSim.setFiledetailsprofiledata(CStr(row("DocId")), txtSimFlNm.Text, strfolderid, CStr(lkpSimSection.EditValue), CStr(txtSimDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' When the save-at text changes, the simple profile is saved again, but the folder id sent is
    ''' the shared strfolderid and not this text.
    ''' </summary>
    Private Sub btnSimSaveAt_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btnSimSaveAt.EditValueChanged
        Dim al As New ArrayList()

        Try
            If blnscanProf = True Then
                al = dvScan.GetSelectedDocInfo
                If al.Count > 0 Then
                    Dim row As DataRow
                    row = CType(al(0), DataRow)
                    PropProfSim.setFiledetailsprofiledata(CStr(row("DocId")), txtSimFlNm.Text, strfolderid, CStr(lkpSimSection.EditValue), CStr(txtSimDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the vault picker and, if the chosen folder exists and allows new files, sets it as the
    ''' simple-profile destination. It then reloads lookup data and sections for that folder.
    ''' </summary>
    Private Sub btnSimSaveAt_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnSimSaveAt.ButtonClick
        Try
            frmOpVault = New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, False)
            If frmOpVault.ShowDialog() = DialogResult.OK Then
                Dim strfoldid As String
                ' Only the first selected path is used. Its last backslash-separated segment is
                ' the id checked for existence.
                strfoldid = frmOpVault.arrIDPath.Item(0)
                strfoldid = strfoldid.Substring(strfoldid.LastIndexOf("\") + 1)
                If IsFileFolderExist(strfoldid) = True Then
                    If FileFolderRight(frmOpVault.SecurityID, frmOpVault.OwnerID, RIGHT.NEWFILE, Nothing, Nothing) = True Then
                        ' The displayed destination is the chosen name path minus everything up to
                        ' and including its first backslash, for example "Root\Drawer\Folder"
                        ' becomes "Drawer\Folder".
                        strsaveto = frmOpVault.arrNamePath.Item(0).ToString().Substring(frmOpVault.arrNamePath.Item(0).ToString().IndexOf("\") + 1)
                        strfolderid = frmOpVault.arrIDPath.Item(0).ToString()
                        ' A leading backslash is removed so the stored id matches the form used
                        ' elsewhere, for example "\A\B" becomes "A\B".
                        If strfolderid.StartsWith("\") Then strfolderid = strfolderid.Substring(1, strfolderid.Length - 1)
                        btnSimSaveAt.Text = strsaveto
                        ' Lookup data is loaded for the new folder before fillsectionsim runs.
                        PropProfSim.GetLookupData(strfolderid, False)
                        fillsectionsim()
                        frmOpVault.Dispose()
                    Else
                        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    XtraMessageBox.Show(Message("A103"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        Finally
            ' The picker is disposed on every path, including cancel, a missing folder and a
            ' refused right.
            If frmOpVault IsNot Nothing Then frmOpVault.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' When the batch name changes, the first selected document's batch profile is saved again. The
    ''' folder is resolved the same way as in the focus handler.
    ''' </summary>
    Private Sub txtBatFileName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBatName.EditValueChanged
        Dim al As New ArrayList()
        Try
            ' While blnupdating is set, values written into the field are not saved back as a
            ' profile edit.
            If blnupdating = True Then
                Exit Sub
            End If
            If blnscanProf = True Then
                al = dvScan.GetSelectedDocInfo
                If al.Count > 0 Then
                    Dim row As DataRow
                    row = CType(al(0), DataRow)
                    Dim trvfolderid As String
                    If trvBatLocation.FocusedNode("Path") = "DV" Then
                        trvfolderid = strfolderid
                    Else
                        trvfolderid = CStr(trvBatLocation.FocusedNode("Path"))
                    End If
                    profpropbat.setFiledetailsprofiledata(CStr(row("DocId")), txtBatName.Text, trvfolderid, CStr(lkpBatSection.EditValue), CStr(txtBatDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When the batch description changes, the profile is saved again. Like the name handler, it is
    ''' skipped while blnupdating is set.
    ''' </summary>
    Private Sub txtBatDesc_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatDesc.EditValueChanged
        Dim al As New ArrayList()
        Try
            If blnupdating = True Then
                Exit Sub
            End If
            If blnscanProf = True Then
                al = dvScan.GetSelectedDocInfo
                If al.Count > 0 Then
                    Dim row As DataRow
                    row = CType(al(0), DataRow)
                    Dim trvfolderid As String
                    If trvBatLocation.FocusedNode("Path") = "DV" Then
                        trvfolderid = strfolderid
                    Else
                        trvfolderid = CStr(trvBatLocation.FocusedNode("Path"))
                    End If
                    profpropbat.setFiledetailsprofiledata(CStr(row("DocId")), txtBatName.Text, trvfolderid, CStr(lkpBatSection.EditValue), CStr(txtBatDesc.EditValue), "", ProfileProperties.OCRProf.NotdoOCRImport)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "Set Date / FileName"
    ''' <summary>
    ''' Returns the current local date, or date and time, in the pattern chosen by idateformat.
    ''' Values outside 0 to 7 fall back to the pattern used for 0.
    ''' </summary>
    Private Function setdate() As String
        Try
            Select Case idateformat
                Case 0
                    Return Date.Now.ToString("MM-dd-yy")
                Case 1
                    Return Date.Now.ToString("dd-MMM-yy")
                Case 2
                    Return Date.Now.ToString("yy-MM-dd")
                Case 3
                    Return Date.Now.ToString("MM-dd-yyyy")
                ' Patterns 4 to 7 add the time with dots in place of colons, since a colon cannot
                ' appear in a file name.
                Case 4
                    Return Date.Now.ToString("MM-dd-yy_h.mm.ss tt")
                Case 5
                    Return Date.Now.ToString("dd-MMM-yy_hh.mm.ss tt")
                Case 6
                    Return Date.Now.ToString("yy-MM-dd_h.mm.ss tt")
                Case 7
                    Return Date.Now.ToString("MM-dd-yyyy_hh.mm.ss tt")
                Case Else
                    Return Date.Now.ToString("MM-dd-yy")
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds a file name by putting a prefix part and a suffix part into the strDefFileNm pattern.
    ''' With a pattern "{0}_{1}", iprefix 3, isuffix 1 and a counter of 12, the result is the user
    ''' name followed by "_0012".
    ''' </summary>
    Private Function setFileName() As String
        Try
            Dim strcntr As String
            Dim strGenerated As String
            Dim stOrder As String
            Dim strOrder3 As String = ""


            ' An iprefix outside 0 to 4 leaves strcntr unassigned, and String.Format then writes
            ' that placeholder as empty text.
            If iprefix = 0 Then
                strcntr = ""
            ElseIf iprefix = 1 Then
                strcntr = setdate()
            ElseIf iprefix = 2 Then
                ' The counter is the sum of iflnmcntr and iDocucnt. Here it is not padded, unlike
                ' the suffix form below.
                strcntr = (iflnmcntr + iDocucnt).ToString()
            ElseIf iprefix = 3 Then
                strcntr = strUserName
            ElseIf iprefix = 4 Then
                strcntr = Environment.MachineName.ToString()
            End If


            ' An isuffix outside 0 to 3 keeps strOrder3 as an empty string.
            If isuffix = 0 Then
                strOrder3 = setdate()
            ElseIf isuffix = 1 Then
                stOrder = (iflnmcntr + iDocucnt).ToString()

                ' Counters shorter than four digits are padded to four (7 gives "0007"). Longer
                ' ones get exactly one extra leading zero (1234 gives "01234").
                If (stOrder.Length >= 4) Then
                    strGenerated = (stOrder.PadLeft(stOrder.Length + 1, "0"c))
                Else
                    strGenerated = (stOrder.PadLeft(4, "0"c))
                End If
                strOrder3 = strGenerated
            ElseIf isuffix = 2 Then
                strOrder3 = strUserName
            ElseIf isuffix = 3 Then
                strOrder3 = Environment.MachineName.ToString()
            End If

            Return String.Format(strDefFileNm, strcntr, strOrder3)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds the fallback name "Document_" plus the padded counter; a counter sum of 7 gives
    ''' "Document_0007".
    ''' </summary>
    Private Function setdefaultFileName() As String
        Try
            Dim stOrder As String
            Dim strGenerated As String

            stOrder = (iflnmcntr + iDocucnt).ToString()

            ' Same padding rule as the suffix in setFileName, so both names number documents the
            ' same way.
            If (stOrder.Length >= 4) Then
                strGenerated = (stOrder.PadLeft(stOrder.Length + 1, "0"c))
            Else
                strGenerated = (stOrder.PadLeft(4, "0"c))
            End If

            Return String.Format("Document_{0}", strGenerated)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function
#End Region

#Region "Treeview Events on Simple Form "

    ''' <summary>
    ''' Refits the first column after an expand so that newly shown child names are not cut off.
    ''' </summary>
    Private Sub trvBatLocation_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles trvBatLocation.AfterExpand
        Try

            trvBatLocation.BestFitVisibleOnly = True
            Me.trvBatLocation.Columns(0).BestFit()


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub
#End Region

End Class
End Namespace
