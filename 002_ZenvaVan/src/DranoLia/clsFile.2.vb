' Checks items out and in for the explorer window, looks up duplicate field values, and draws
' overlays onto thumbnails. CheckOut and CheckIn take their targets from shared state. When
' blnClickOnGrid is False they act on the Path of the tree's focused node; otherwise they act on
' the row handles selected in the active grid view. Both scan the targets to decide whether a
' folder is involved: a grid ID starting with "FD" counts as a folder, and a tree target always
' does. CheckOut applies the chosen options to a clsCheckInCheckout, checks out each target, then
' updates grid cells, tree nodes and thumbnails. CheckIn hands the work to frmCheckin_new, and
' both methods end by resetting the menus through objMain.
Option Explicit On
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports System.IO
Imports System.IO.Path
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Management
Imports System.Reflection
Imports DevExpress.XtraTreeList.Nodes
Imports ShellRoutines
Namespace DranoLia
Partial Public Class clsFile
#Region " MODULE WISE VARIABLES "


#End Region

#Region " MODULE WISE FUNCTIONS "

    'Function to check whether duplicate record exists or not
    Public Function DuplicateValue(ByVal TABLENAME As String, ByVal FIELDNAME As String, ByVal FIELDVALUE As String, Optional ByVal CONDITIONALFIELD As String = Nothing, Optional ByVal CONDITIONALVALUE As String = Nothing) As Boolean
        Try
            ' Or evaluates both sides, so a missing field or a missing value makes the method
            ' match on FIELDNAME alone. For example, a field with a Nothing value falls back to
            ' the single-field query.
            If CONDITIONALFIELD Is Nothing Or CONDITIONALVALUE Is Nothing Then
                ' Single quotes in the value are doubled, so it's becomes 'it''s' inside the
                ' literal; table and field names are inserted as given. A count of zero means no
                ' duplicate, and any other count returns True.
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM " & TABLENAME & " WHERE " & FIELDNAME & " = '" & Replace(FIELDVALUE, "'", "''") & "'", False) = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                ' Both equalities are joined with AND, and each value gets the same quote
                ' doubling.
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM " & TABLENAME & " WHERE " & FIELDNAME & " = '" & Replace(FIELDVALUE, "'", "''") & "' AND " & CONDITIONALFIELD & " ='" & Replace(CONDITIONALVALUE, "'", "''") & "'", False) = 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        Catch Ex As Exception
            ' Every error is logged, shown only when Show_Error is set, and returned as False, so
            ' a failed query looks the same as no duplicate.
            WriteLog(Ex.ToString)
            If Show_Error Then MsgBox(Ex.ToString)
            Return False
        End Try
    End Function
    'create checkout function
    Public Shared Function CheckOut(Optional ByVal blnScanCheckout As Boolean = False) As Boolean

        ' Returns True on every handled path, including a cancelled dialog or an empty selection.
        ' It returns False only when an exception is caught. The form is created before Try so
        ' that Finally can always dispose it.
        Dim frmCheckout As New frmCheckOut
        Dim Folder As String
        Dim chkfolder As Boolean = False
        Dim objCheckIn As New clsCheckInCheckout(False)
        Dim fail As Boolean = False
        ' blnCheckoutScan starts True and is cleared on cancel or when a grid checkout fails.
        ' Since blnCheckoutOCR is forced False here, a False blnCheckoutScan at the end shows
        ' message A44.
        blnCheckoutScan = True
        blnCheckoutOCR = False
        Dim selectedRows As Array
        ' blnAccessPath is reset to True, so only a change made during the checkout loop triggers
        ' message A160 and the early return.
        blnAccessPath = True
        Try
            Dim i, index As Short
            ' A new form is checked for blnClose before it is ever shown; if that is already True,
            ' nothing is checked out and the method reports success.
            If frmCheckout.blnClose = True Then
                blnCheckoutScan = False
                Return True
            End If
            If blnClickOnGrid = False Then

                ' The tree path is wrapped in a one-element array so later loops can use the same
                ' Length for tree and grid; grid arrays hold row handles, not paths.
                Dim rows(0) As String
                rows(0) = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")).ToString
                selectedRows = rows

            Else
                selectedRows = objMain.gvActiveView.GetSelectedRows

            End If
            If selectedRows Is Nothing Then
                If blnClickOnGrid Then
                    objMain.GridSelectionMenu(False, "E", "N", False)
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
                Return True
            End If
            ' The first grid row whose ID begins with "FD" makes the whole selection a folder
            ' checkout and ends the scan. Rows with an empty ID leave the flag unchanged.
            For i = 0 To selectedRows.Length - 1
                If blnClickOnGrid Then
                    If objMain.gvActiveView.GetRowCellValue(CType(selectedRows(i), Integer), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                        If objMain.gvActiveView.GetRowCellValue(CType(selectedRows(i), Integer), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                            chkfolder = True
                            Exit For
                        Else
                            chkfolder = False
                        End If
                    End If
                Else
                    chkfolder = True
                End If
            Next
            ' A scan-driven checkout skips all dialog logic and uses fixed parameters: no open, no
            ' subfolders.
            If Not blnScanCheckout Then
                ' When ShowCheckoutForm is False the dialog is shown. Folders enable the subfolder
                ' option and disable opening. A single file enables the open choice, preselecting
                ' index 0 when DefaultApplication is "True" and 1 otherwise. Several files disable
                ' opening.
                If getXml("ShowCheckoutForm") = False Then
                    If chkfolder = True Then
                        frmCheckout.blnFileCheckout = False
                        frmCheckout.blnSubFld = getXml("SubFolderFileCheckout")
                        frmCheckout.ChkSubFolders.Checked = frmCheckout.blnSubFld
                        frmCheckout.ChkSubFolders.Enabled = True
                        frmCheckout.rbtnOpen.Enabled = False
                        frmCheckout.chkOpenFile.Checked = False
                        frmCheckout.chkOpenFile.Enabled = False
                        frmCheckout.rbtnOpen.SelectedIndex = -1
                    Else
                        frmCheckout.blnFileCheckout = True
                        frmCheckout.blnSubFld = False
                        frmCheckout.ChkSubFolders.Checked = False
                        frmCheckout.ChkSubFolders.Enabled = False
                        If selectedRows.Length = 1 Then
                            frmCheckout.rbtnOpen.Enabled = True
                            If getXml("DefaultApplication") = "True" Then
                                frmCheckout.rbtnOpen.SelectedIndex = 0
                            Else
                                frmCheckout.rbtnOpen.SelectedIndex = 1
                            End If
                        Else
                            frmCheckout.blnFileCheckout = False
                            frmCheckout.rbtnOpen.Enabled = False
                        End If
                    End If
                    frmCheckout.ShowDialog()

                Else
                    ' With the dialog suppressed, the same options come straight from settings.
                    ' blnClose is forced False so the checkout always proceeds.
                    If chkfolder Then
                        frmCheckout.blnOpenFile = False
                        frmCheckout.blnSubFld = getXml("SubFolderFileCheckout")
                    Else
                        frmCheckout.blnOpenFile = getXml("checkoutfileopen")

                        If frmCheckout.blnOpenFile Then
                            If getXml("DefaultApplication") = "True" Then
                                frmCheckout.rbtnOpen.SelectedIndex = 0
                            Else
                                frmCheckout.rbtnOpen.SelectedIndex = 1
                            End If
                        End If


                    End If
                    frmCheckout.blnClose = False
                End If

                ' Closing the dialog stops before any item is touched and only restores the menus.
                If frmCheckout.blnClose = True Then
                    If blnClickOnGrid Then
                        objMain.GridSelectionMenu(False, "E", "N", False)
                    Else
                        objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                    End If
                    blnCheckoutScan = False
                    Return True
                End If
                ' The third SetCheckoutParameter argument is False only for index 0; index 1, or
                ' -1 in the folder case, passes True.
                If frmCheckout.rbtnOpen.SelectedIndex = 0 Then

                    objCheckIn.SetCheckoutParameter(frmCheckout.blnOpenFile, frmCheckout.blnSubFld, False)

                Else
                    objCheckIn.SetCheckoutParameter(frmCheckout.blnOpenFile, frmCheckout.blnSubFld, True)

                End If
            Else

                objCheckIn.SetCheckoutParameter(False, False, False)

            End If
            ' And evaluates all three conditions. The notice appears only for more than five files
            ' with opening enabled.
            If selectedRows.Length > 5 And chkfolder = False And frmCheckout.blnOpenFile Then
                XtraMessageBox.Show(Message("A129"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' For each target, a name is resolved and checked for existence. The target is checked
            ' out if IsCheckOut reports it is not already out, and the result is mirrored in the
            ' tree or grid.
            For index = 0 To selectedRows.Length - 1
                If Not blnClickOnGrid Then
                    Folder = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")).ToString

                    ' Only the last path segment is kept, e.g. "Root\Docs\FD12" gives "FD12"; a
                    ' path without a backslash is kept whole because LastIndexOf returns -1.
                    Folder = Folder.ToString.Substring(Folder.LastIndexOf("\") + 1)

                Else

                    ' A non-empty LinkTo value is used as the name unchanged; otherwise the last
                    ' segment of Path is used.
                    If objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                        Folder = objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), objMain.gvActiveView.Columns("LinkTo")).ToString

                    Else
                        Folder = objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), objMain.gvActiveView.Columns("Path")).ToString

                        Folder = Folder.ToString.Substring(Folder.LastIndexOf("\") + 1)
                    End If
                End If
                ' A non-empty name that IsFileFolderExist rejects shows message A44 for that item.
                ' Empty names are skipped silently.
                If Folder.ToString <> "" AndAlso IsFileFolderExist(Folder.ToString) Then
                    ' From the sixth item (index 5) on, parameters drop to no-open and
                    ' no-subfolder, so only the first five items use the dialog's options.
                    If index = 5 Then
                        objCheckIn.SetCheckoutParameter(False, False, False)
                    End If
                    ' An item already checked out only sets fail, which is reported once with A137
                    ' after the loop.
                    If IsCheckOut(Folder) = False Then
                        If blnClickOnGrid = False Then
                            ' The tree has no data row, so a row with ID, path and Name columns is
                            ' built from the focused node to give Checkout the same column names a
                            ' grid row has.
                            Dim dt As New DataTable
                            dt.Columns.Add("ID")
                            dt.Columns.Add("path")
                            dt.Columns.Add("Name")
                            Dim dr As DataRow = dt.NewRow()
                            dr("ID") = Folder
                            dr("path") = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")).ToString
                            dr("Name") = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns(0)).ToString
                            objCheckIn.Checkout(dr)
                            ' The tree node gets state image 19 and is refreshed whatever Checkout
                            ' returns.
                            objMain.trvExplorer.FocusedNode.StateImageIndex = 19
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                        Else

                            ' Grid cells change only when Checkout returns True. A False result
                            ' clears blnCheckoutScan, which leads to message A44 after the loop.
                            If objCheckIn.Checkout(objMain.gvActiveView.GetDataRow(CType(selectedRows(index), Integer))) Then
                                ' Folder rows set grid icon 19 and also mark the tree node whose
                                ' Path matches, if the tree has loaded it.
                                If objMain.gvActiveView.GetDataRow(CType(selectedRows(index), Integer))("ID").ToString.Substring(0, 2) = "FD" Then
                                    objMain.gvActiveView.SetRowCellValue(CType(selectedRows(index), Integer), "Icon", 19)
                                    Dim node As TreeListNode
                                    If objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), objMain.gvActiveView.Columns("Path"))) IsNot Nothing Then
                                        node = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), objMain.gvActiveView.Columns("Path")))
                                        node.StateImageIndex = 19
                                        objMain.RefreshTree(node)
                                    End If
                                    objMain.gvActiveView.SetRowCellValue(CType(selectedRows(index), Integer), "Check Out", strUserId)
                                    objMain.gvActiveView.SetRowCellValue(CType(selectedRows(index), Integer), "Out By", strUserName)
                                Else
                                    ' For a shortcut, the icon comes from the inner extension:
                                    ' "report.pdf.lnk" yields ".pdf" with the link flag set.
                                    Dim strExt As String = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), "Name"))
                                    Dim blnLink As Boolean = False
                                    If strExt = ".lnk" Then
                                        strExt = Path.GetExtension(System.IO.Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), "Name")))
                                        blnLink = True
                                    End If
                                    objMain.gvActiveView.SetRowCellValue(CType(selectedRows(index), Integer), "Icon", GetIconIDX(strExt, 1, blnLink))
                                    objMain.gvActiveView.SetRowCellValue(CType(selectedRows(index), Integer), "Check Out", strUserId)
                                    objMain.gvActiveView.SetRowCellValue(CType(selectedRows(index), Integer), "Out By", strUserName)
                                End If
                                If blnthumbnail Then
                                    objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(CType(selectedRows(index), Integer), objMain.gvActiveView.Columns("ID")).ToString, "1", CType(selectedRows(index), Integer), 0, "")
                                End If
                            Else
                                blnCheckoutScan = False
                            End If
                        End If
                    Else
                        fail = True
                    End If
                ElseIf Folder.Trim <> "" Then
                    XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Next

            ' Returns before the folder-opening and summary messages when access was lost during
            ' the loop.
            If blnAccessPath = False Then
                XtraMessageBox.Show(Message("A160"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            End If
            ' For one folder, the second ">"-separated part of GetPath(Folder, "N") is appended to
            ' strCheckoutFilePath. That directory is created if missing and then opened with the
            ' shell. Folder still holds the name set by the loop.
            If chkfolder = True And selectedRows.Length = 1 Then
                Dim strPath As String = getXml("CheckoutPath")
                Dim strFilePath As String()
                strFilePath = GetPath(Folder, "N").ToString.Split(CChar(">"))

                If Not Directory.Exists(strCheckoutFilePath.ToString & strFilePath(1).ToString()) Then
                    Directory.CreateDirectory(strCheckoutFilePath.ToString & strFilePath(1).ToString())
                End If
                System.Diagnostics.Process.Start(strCheckoutFilePath.ToString & strFilePath(1).ToString())
            End If

            If blnCheckoutOCR = False AndAlso blnCheckoutScan = False Then
                XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            If fail Then
                XtraMessageBox.Show(Message("A137"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The grid refresh and menu reset run after every completed loop, whatever the
            ' individual results.
            objMain.gvActiveView.RefreshData()
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Return False
        Finally
            ' Disposal runs on success, early return and exception alike.
            frmCheckout.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Draws onto the passed image and returns that same instance, so the caller's image changes in
    ''' place. When blnchkout is True, the embedded CheckbyMe.ico is drawn unstretched 16 pixels in
    ''' from the right and bottom edges, e.g. at 80,80 on a 96x96 image. The drawing is identical
    ''' whether or not blnfolder is set. Otherwise, the image-list entry picked by GetIconIDX for
    ''' extn is drawn at the top-left corner. On error it logs and returns Nothing.
    ''' </summary>
    Public Shared Function customiseImage_forThumbnail(ByVal img As System.Drawing.Image, ByVal blnchkout As Boolean, ByVal blnfolder As Boolean, Optional ByVal extn As String = Nothing) As System.Drawing.Image

        Try
            If blnchkout Then
                Dim strIconName As String = "CheckbyMe.ico"
                ' The resource name is resolved relative to the clsFile type's namespace. The
                ' stream is closed once the Icon has been built from it.
                Dim stmIcon As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(GetType(clsFile), strIconName)
                Dim ico As New Drawing.Icon(stmIcon)
                stmIcon.Dispose()

                If blnfolder Then
                    Dim g As Graphics = Graphics.FromImage(img)
                    g.DrawIconUnstretched(ico, New Rectangle(img.Width - 16, img.Height - 16, img.Width, img.Height))
                    Dim bmp As System.Drawing.Image = img
                    g.Dispose()
                    ico.Dispose()
                    Return bmp
                Else
                    Dim g As Graphics = Graphics.FromImage(img)
                    g.DrawIconUnstretched(ico, New Rectangle(img.Width - 16, img.Height - 16, img.Width, img.Height))
                    Dim bmp As System.Drawing.Image = img
                    g.Dispose()
                    ico.Dispose()
                    Return bmp
                End If
            Else
                Dim tmpImg As System.Drawing.Image
                ' GetIconIDX is called here with 0, while CheckOut uses 1 for the grid icon
                ' column.
                tmpImg = objMain.imglstMain.Images(GetIconIDX(extn, 0, False))
                Dim g As Graphics = Graphics.FromImage(img)
                g.DrawImageUnscaled(tmpImg, New Point(0, 0))
                Dim bmp As System.Drawing.Image = img
                g.Dispose()
                Return bmp
            End If
        Catch Ex As Exception
            WriteLog(Ex.ToString)
            If Show_Error Then MsgBox(Ex.ToString)
        End Try

    End Function
    'check in file
    Public Shared Function CheckIn(Optional ByVal blnScancheckin As Boolean = False, Optional ByRef blnScankeepCheckout As Boolean = True, Optional ByRef myScanRow As DataRow = Nothing) As Boolean

        ' Passes the scan arguments and targets to frmCheckin_new and shows it modally.
        ' Afterwards, the form's blnCheckout is copied back through ByRef blnScankeepCheckout, so
        ' scan callers learn whether the item stays checked out. Returns True unless an exception
        ' occurs; errors are logged but never shown.
        Dim objfrmcheck_new As frmCheckin_new = Nothing
        Dim strfolder As Boolean
        Try
            objfrmcheck_new = New frmCheckin_new

            objfrmcheck_new.blnScancheckin = blnScancheckin
            objfrmcheck_new.blnScankeepCheckout = blnScankeepCheckout
            objfrmcheck_new.myScanRow = myScanRow
            ' Targets are chosen as in CheckOut: a one-element path array for the tree, or the
            ' selected grid row handles.
            If blnClickOnGrid = False Then
                Dim rows(0) As String
                rows(0) = CType(objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")), String)
                objfrmcheck_new.arrCheckInobj = rows
            Else

                objfrmcheck_new.arrCheckInobj = objMain.gvActiveView.GetSelectedRows
            End If
            If objfrmcheck_new.arrCheckInobj Is Nothing Then
                If blnClickOnGrid Then
                    objMain.GridSelectionMenu(False, "E", "N", False)
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
                Return True
            End If
            Dim i As Short
            ' The same folder scan as in CheckOut; strfolder starts False, so a grid selection
            ' with only empty IDs counts as files.
            For i = 0 To objfrmcheck_new.arrCheckInobj.Length - 1
                If blnClickOnGrid Then
                    If objMain.gvActiveView.GetRowCellValue(CType(objfrmcheck_new.arrCheckInobj(i), Integer), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                        If objMain.gvActiveView.GetRowCellValue(CType(objfrmcheck_new.arrCheckInobj(i), Integer), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                            strfolder = True
                            Exit For
                        Else
                            strfolder = False
                        End If
                    End If
                Else
                    strfolder = True
                End If
            Next i
            ' The subfolder default from SubFolderFileCheckin is kept only when a folder is among
            ' the targets; otherwise it is cleared and locked.
            objfrmcheck_new.ChkSubFolders.Checked = CType(getXml("SubFolderFileCheckin"), Boolean)
            If strfolder = True Then
                objfrmcheck_new.ChkSubFolders.Enabled = True
            Else
                objfrmcheck_new.ChkSubFolders.Checked = False
                objfrmcheck_new.ChkSubFolders.Enabled = False
            End If
            ' Cancel sets the shared blnCheckinClose, and any other result clears it. Menus are
            ' reset and True is returned in both cases.
            If objfrmcheck_new.ShowDialog() = DialogResult.Cancel Then
                blnCheckinClose = True

            Else
                blnCheckinClose = False

            End If
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            Dim blnComplete As Boolean = objfrmcheck_new.blnCheckout
            ' blnCheckout is copied back after the dialog has closed, so it holds whatever the
            ' form set while it was open.
            blnScankeepCheckout = objfrmcheck_new.blnCheckout
            Return True
        Catch Ex As Exception

            WriteLog(Ex.ToString)
            Return False
        Finally
            ' The Nothing check covers a failure in the form's constructor, which runs inside Try.
            If objfrmcheck_new IsNot Nothing Then objfrmcheck_new.Dispose()
        End Try
    End Function
#End Region
End Class
End Namespace
