' Shows the check-in options dialog and performs the check-in of the chosen document items. The
' four options (new version with a note, delete the local copy, keep checked out, include
' subfolders) start from saved settings, and on OK they are copied into flags. Checkin takes its
' items from one of three places: the focused tree node, the selected grid rows, or a single
' scanned row placed in myScanRow beforehand. It passes each checked-out item to one shared
' clsCheckInCheckout, then refreshes the grid row or tree node, deletes temp folders, hash tables
' and menus. It reads and writes state declared outside this class, such as objMain,
' blnClickOnGrid, blnCreateVersion and strVersionNote.
Imports System.IO
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmCheckin_new
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Set from the delete checkbox and passed to clsCheckInCheckout so the local copy is removed
    ''' after check-in.
    ''' </summary>
    Public blnChekinDel As Boolean
    Public strVN As String
    ''' <summary>
    ''' Keep-checked-out choice; Checkin copies it into blnKeepCheckout before processing items.
    ''' </summary>
    Public blnCheckout As Boolean
    Public blnSubFld As Boolean
    ''' <summary>
    ''' Selects scan mode in Checkin, where the single item comes from myScanRow instead of the tree
    ''' or grid.
    ''' </summary>
    Public blnScancheckin As Boolean
    ''' <summary>
    ''' Holds a one-element path array in tree mode, grid row handles in grid mode, or a
    ''' one-character array in scan mode; Checkin reassigns it in every mode.
    ''' </summary>
    Public arrCheckInobj As System.Array
    Public ext As String
    ''' <summary>
    ''' Row supplying the ID in scan mode; must be set before Checkin runs with blnScancheckin True.
    ''' </summary>
    Public myScanRow As DataRow
    ''' <summary>
    ''' Receives blnKeepCheckout at the end of a successful Checkin so scan callers can read the
    ''' final choice.
    ''' </summary>
    Public blnScankeepCheckout As Boolean
    Public strObjID As String
    Public blnKeepCheckout As Boolean   '20091030
    ''' <summary>
    ''' Set to True for each item found checked out before it is checked in.
    ''' </summary>
    Public blnCheckOWRights As Boolean = True
    Public blnShowMessage As Boolean
    Public blnFldCont As Boolean
    ''' <summary>
    ''' When True, OK only records the options and closes with OK; the caller runs the check-in
    ''' itself.
    ''' </summary>
    Public blnTaskin As Boolean = False
    Private Sub frmCheckin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Check in"
            ' Option defaults must be applied before the dialog is shown so the checkboxes reflect
            ' saved settings.
            SetOption()
            btnOk.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only the exact stored string "True" ticks a box; any other value, including an empty or
    ''' missing setting, leaves it unticked.
    ''' </summary>
    Private Sub SetOption()
        Try
            Dim strOption As String

            strOption = getXml("SubFolderFileCheckin")
            If strOption = "True" Then
                ChkSubFolders.Checked = True
            Else
                ChkSubFolders.Checked = False
            End If

            ' The version note box is editable only while a new version is requested.
            strOption = getXml("NewVersion")
            If strOption = "True" Then
                chkNewVersion.Checked = True
                tbxVersion.Enabled = True
                tbxVersion.Properties.ReadOnly = False
            Else
                chkNewVersion.Checked = False
                tbxVersion.Enabled = False
                tbxVersion.Properties.ReadOnly = True
            End If

            strOption = getXml("DelCheckinFile")
            If strOption = "True" Then
                chkDelete.Checked = True
            Else
                chkDelete.Checked = False
            End If

            strOption = getXml("KeepCheckout")
            If strOption = "True" Then
                chkCheckout.Checked = True
            Else
                chkCheckout.Checked = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Copies the checkbox states into the flags read by Checkin, so the final values come from the
    ''' controls rather than from the change handlers.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim wd As WaitDialogForm
        Try
            blnEnterPress = True

            If chkNewVersion.Checked = True Then
                blnCreateVersion = True
                strVersionNote = tbxVersion.Text.Trim
            Else
                strVersionNote = ""
                blnCreateVersion = False
            End If

            If chkDelete.Checked = True Then
                blnChekinDel = True ' Delete the file after checkin
            Else
                blnChekinDel = False
            End If

            If chkCheckout.Checked = True Then
                blnCheckout = True
            Else
                blnCheckout = False
            End If

            If Me.ChkSubFolders.Checked = True Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If

            ' The dialog is hidden and parented to the main window so the wait dialog shows over
            ' the main form while Checkin runs; a False result closes with Cancel.
            If blnTaskin = False Then    'Task scheduler call
                Me.Owner = objMain
                objMain.Activate()
                Me.Visible = False
                wd = New WaitDialogForm("", "Check in files/folders..." & vbCrLf & "Please wait...", New Size(250, 75))
                If Checkin() = False Then
                    wd.Dispose() ' 20081126
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Exit Sub
                End If
                wd.Dispose()
            End If
            ' Reached both in task mode, where nothing was checked in here, and after a successful
            ' check-in.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Call before Checkin to choose scan mode; Checkin overwrites arrCheckInobj, so only the flag
    ''' changes its behaviour.
    ''' </summary>
    Public Sub SetChecinParameter(ByVal blnScanCheck As Boolean, ByVal arrObj As Array)
        Try
            blnScancheckin = blnScanCheck
            arrCheckInobj = arrObj
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True after every item has been processed; any exception is logged and the function
    ''' returns the default False, which btnOk_Click treats as a cancel.
    ''' </summary>
    Public Function Checkin() As Boolean
        Dim strPath As String
        Dim intCount As Short
        Dim strTempChk As String
        Dim rowChk As DataRow
        Dim dt As DataTable
        Dim strNme() As String
        Dim objectMenu As String
        Dim imGetImg As System.Drawing.Image
        Dim ParentNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim isLnk As Boolean
        Dim FileSize As Double
        Dim strSize As String
        Dim strN As String()
        Try
            ' One instance, configured once with the four flags, handles every item in the loop.
            Dim objCheckIn As New clsCheckInCheckout(False) '20090302
            objCheckIn.SetCheckinParameter(blnCreateVersion, blnChekinDel, blnCheckout, blnSubFld)
            blnKeepCheckout = blnCheckout
            If blnScancheckin = False Then
                If blnClickOnGrid = False Then
                    Dim arrInr() As String
                    ' Tree mode works on exactly one item, the focused node's path.
                    ReDim arrInr(0)
                    arrInr(0) = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path"))
                    arrCheckInobj = arrInr
                Else
                    arrCheckInobj = objMain.gvActiveView.GetSelectedRows()
                End If
            Else
                ' Assigning 1 to the string gives "1", and ToCharArray yields one element, so the
                ' loop runs once; the element itself is not used because the ID comes from
                ' myScanRow.
                objectMenu = 1
                arrCheckInobj = objectMenu.ToCharArray() ' 20090326
            End If

            For intCount = 0 To arrCheckInobj.Length - 1
                If blnScancheckin = False Then  '20081125
                    If blnClickOnGrid = False Then
                        ' The ID is the text after the last backslash of the path, e.g.
                        ' "root\sub\X1" gives "X1".
                        strTempChk = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")).ToString
                        strTempChk = strTempChk.ToString.Substring(strTempChk.LastIndexOf("\") + 1)
                    Else
                        ' A non-empty LinkTo value is used as the ID directly; otherwise the ID is
                        ' the last path segment.
                        If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                            strTempChk = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("LinkTo")).ToString
                        Else
                            strTempChk = objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("Path")).ToString
                            strTempChk = strTempChk.ToString.Substring(strTempChk.LastIndexOf("\") + 1)
                        End If
                    End If
                Else
                    strTempChk = myScanRow("ID")
                End If

                ' Empty IDs are skipped with no message.
                If strTempChk <> "" Then
                    If IsFileFolderExist(strTempChk.ToString) = True Then

                        ' Existing items that are not checked out are passed over silently.
                        If IsCheckOut(strTempChk) = True Then
                            blnCheckOWRights = True
                            If blnScancheckin = False Then
                                If blnClickOnGrid = False Then
                                    ' Builds a one-row table with the ID, path and Name columns
                                    ' that CheckIn reads in tree mode.
                                    dt = New DataTable
                                    dt.Columns.Add("ID")
                                    dt.Columns.Add("path")
                                    dt.Columns.Add("Name")
                                    rowChk = dt.NewRow
                                    rowChk("ID") = strTempChk
                                    rowChk("path") = objMain.trvExplorer.FocusedNode(objMain.trvExplorer.Columns("Path")).ToString
                                    ' GetPath with "N" returns text split on '>'; the second part
                                    ' is the name, and a result with no '>' raises an exception
                                    ' that ends the whole check-in with False.
                                    strNme = GetPath(strTempChk, "N").Split(Microsoft.VisualBasic.ChrW(62))
                                    rowChk("Name") = strNme(1)
                                    ' The node state image is reset to 0 only when CheckIn
                                    ' succeeds in tree mode.
                                    If objCheckIn.CheckIn(rowChk, blnScancheckin, -1) Then
                                        objMain.trvExplorer.FocusedNode.StateImageIndex = 0
                                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                    End If
                                Else
                                    ' In grid mode CheckIn receives the grid's own DataRow and its
                                    ' row handle.
                                    If objCheckIn.CheckIn(objMain.gvActiveView.GetDataRow(arrCheckInobj(intCount)), blnScancheckin, arrCheckInobj(intCount)) Then ' 20081124
                                        ' IDs starting with "FD" take the folder branch, which
                                        ' clears its state icon in both the grid and the matching
                                        ' tree node; all other IDs take the file branch.
                                        If objMain.gvActiveView.GetDataRow(arrCheckInobj(intCount))("ID").ToString.Substring(0, 2) = "FD" Then
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Icon", 0)
                                            If objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("Path"))) IsNot Nothing Then
                                                ParentNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("Path")))
                                                ParentNode.StateImageIndex = 0
                                                objMain.RefreshTree(ParentNode)
                                            End If

                                            imGetImg = objMain.imglstcardview.Images(1) '20080730
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Picture", imGetImg)
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Check Out", "")
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Out By", "")
                                            ' A page count of 0 is stored as DBNull so the cell
                                            ' shows empty.
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "PageCount", IIf(objCheckIn.intPageCount = 0, DBNull.Value, objCheckIn.intPageCount)) '20090311 -pagecount update
                                            If blnthumbnail = True Then objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("ID")).ToString, "1", arrCheckInobj(intCount), 0, "") ' 20080818
                                        Else
                                            ' For shortcuts the extension of the name without
                                            ' ".lnk" is used, e.g. "report.pdf.lnk" gives ".pdf"
                                            ' with isLnk True.
                                            ext = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), "Name")) '20081222-changed method
                                            isLnk = False
                                            If ext = ".lnk" Then
                                                ext = Path.GetExtension(Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), "Name")))
                                                isLnk = True
                                            End If
                                            ' Icon, picture and check-out columns are reset only
                                            ' when the item is not kept checked out; dates, page
                                            ' count and size are refreshed either way.
                                            If blnKeepCheckout = False Then
                                                objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Icon", GetIconIDX(ext, 0, isLnk)) ' 20091230 changed function.
                                                ' The generic large icon replaces the picture only
                                                ' when the row has no thumbnail.
                                                If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), "Thumbnail") Is DBNull.Value Then objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Picture", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), "Name"))))
                                                ' 20081124
                                                objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Check Out", "") '20080711
                                                objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Out By", "")
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Modified Date", GetServerDateTime())
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Accessed Date", GetServerDateTime())

                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "PageCount", IIf(objCheckIn.intPageCount = 0, DBNull.Value, objCheckIn.intPageCount)) '20091211
                                            ' The size is read from the container table by file
                                            ' ID, with single quotes doubled inside the literal.
                                            FileSize = CType(objDB.cmdExecuteScalar("Select FileSize from container where fileid ='" & Convert.ToString(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), "ID")).Replace("'", "''") & "'", False), Double)

                                            ' CInt rounds to even, e.g. 1500 bytes gives 1 KB and
                                            ' 300 or 512 bytes give 0, which the next line shows
                                            ' as 1 KB.
                                            strSize = (CInt(FileSize / 1024)).ToString & " KB"
                                            If strSize = "0 KB" Then strSize = "1 KB"
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Display Size", strSize.ToString)
                                            objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Size", FileSize.ToString)
                                            ' Three thumbnail kinds are refreshed; kind "3"
                                            ' receives the page count from the check-in.
                                            If blnthumbnail = True Then
                                                objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("ID")).ToString, "1", arrCheckInobj(intCount), 0, "") '20090424
                                                objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("ID")).ToString, "3", arrCheckInobj(intCount), objCheckIn.intPageCount, "") '20081111 Actual page no iis displayed in card view
                                                objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("ID")).ToString, "4", arrCheckInobj(intCount), 0, "") '20090514
                                            End If
                                            ' The Version cell is bumped only when creating a
                                            ' version on a normal folder tab (Tag not starting
                                            ' with "<") or the search tab; And and Or evaluate
                                            ' every operand, so the tab Tag must be non-null.
                                            If blnCreateVersion = True And (objMain.tcMain.SelectedTabPage.Tag.ToString.StartsWith("<") = False Or objMain.tcMain.SelectedTabPage.Tag = "<Search>") Then
                                                ' A blank version becomes 2; otherwise the text is
                                                ' added to 1 numerically, e.g. "3" becomes 4.
                                                If objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("Version")).ToString = " " Or objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("Version")).ToString = "" Then
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Version", 2)
                                                Else
                                                    objMain.gvActiveView.SetRowCellValue(arrCheckInobj(intCount), "Version", objMain.gvActiveView.GetRowCellValue(arrCheckInobj(intCount), objMain.gvActiveView.Columns("Version")).ToString + 1)
                                                End If
                                            Else
                                                ' When no version cell is bumped, the hash table of
                                                ' the folder part (text before '>') is refreshed.
                                                strN = GetPath(objMain.gvActiveView.GetDataRow(arrCheckInobj(intCount))("ID"), "N").Split(Microsoft.VisualBasic.ChrW(62)) '20091229 changed to find actual hashfile
                                                EditHashTable(Path.GetDirectoryName(strN(0)), True)
                                            End If
                                        End If
                                    End If
                                End If
                            Else '20090302
                                ' In scan mode the result is not checked and no grid or tree cell
                                ' is updated.
                                objCheckIn.CheckIn(myScanRow, blnScancheckin, -1)
                            End If


                            ' The temp folder removed depends on context: the tab Tag on normal
                            ' tabs, the scanned row ID in scan mode, or the grid row ID on the
                            ' search tab.
                            If objMain.tcMain.SelectedTabPage.Tag.ToString <> "<Search>" Then
                                ' The temp folder name is the last 10 characters of the tab Tag;
                                ' a shorter Tag (the root tab "DV") has no such folder.
                                If objMain.tcMain.SelectedTabPage.Tag.ToString.Length >= 10 Then
                                    strPath = System.IO.Path.GetTempPath & "\Docsvault\" & objMain.tcMain.SelectedTabPage.Tag.ToString.Substring(objMain.tcMain.SelectedTabPage.Tag.ToString.Length - 10, 10)
                                    If Directory.Exists(strPath) Then
                                        DeleteFolder(strPath)
                                    End If
                                End If
                            ElseIf blnScancheckin Then '20090302
                                ' Built from the same temp root as the other branches, named after
                                ' the scanned item's ID.
                                strPath = System.IO.Path.GetTempPath & "\Docsvault\" & (myScanRow("ID")).ToString
                                If Directory.Exists(strPath) Then
                                    DeleteFolder(strPath)
                                End If
                            Else
                                strPath = System.IO.Path.GetTempPath & "\Docsvault\" & objMain.gvActiveView.GetDataRow(arrCheckInobj(intCount))("ID").ToString ' 20090915
                                If Directory.Exists(strPath) Then ' 20090317
                                    DeleteFolder(strPath)
                                End If
                            End If

                        End If
                    Else
                        If strTempChk <> "" Then '20091026
                            Dim strError As String
                            strError = Message("A44") '"File/Folder not found"
                            ' Shown once per missing item, so several missing items raise several
                            ' message boxes.
                            XtraMessageBox.Show(strError, strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Next
           
            ' Outside the search tab, the focused node's hash table is refreshed once after the
            ' loop; "DR" tags use the node's Path value, others the Tag itself.
            If objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then '20090302
                If objMain.trvExplorer.FocusedNode.Tag.ToString.Substring(0, 2) = "DR" Then
                    EditHashTable((objMain.trvExplorer.FocusedNode("Path")), True)
                Else
                    EditHashTable((objMain.trvExplorer.FocusedNode.Tag), True)

                End If

            End If

            ' The menu state is rebuilt from the grid selection or the focused tree node, matching
            ' where the items came from.
            If blnClickOnGrid = True Then '20100130
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            blnScankeepCheckout = blnKeepCheckout
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)

        End Try
    End Function

    '20090115
    Private Sub chkNewVersion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNewVersion.CheckedChanged
        Try
            ' Unchecking clears the note text so no note is carried when no version is made.
            If chkNewVersion.Checked = True Then
                blnCreateVersion = True
                tbxVersion.Enabled = True
                tbxVersion.Properties.ReadOnly = False
            Else
                blnCreateVersion = False
                tbxVersion.Text = ""
                tbxVersion.Enabled = False
                tbxVersion.Properties.ReadOnly = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delete and keep-checked-out exclude each other; OK re-reads both boxes, so the flags set
    ''' here are replaced from the controls.
    ''' </summary>
    Private Sub chkDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelete.CheckedChanged
        Try
            If chkDelete.Checked = True Then
                blnChekinDel = True ' Delete
                chkCheckout.Checked = False
                blnCheckout = False
            Else
                blnChekinDel = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Clears the shared version state so a later check-in does not inherit this dialog's
            ' choice.
            blnCreateVersion = False
            strVersionNote = ""
            Me.DialogResult = Windows.Forms.DialogResult.Cancel '20090116
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of the delete handler: ticking keep-checked-out clears the delete box.
    ''' </summary>
    Private Sub chkCheckout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckout.CheckedChanged
        Try
            If chkCheckout.Checked = True Then
                blnCheckout = True ' CheckOut
                chkDelete.Checked = False
                blnChekinDel = False
            Else
                blnChekinDel = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Flag passed to clsCheckInCheckout to include subfolder contents when checking in folders.
    ''' </summary>
    Private Sub ChkSubFolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSubFolders.CheckedChanged
        Try
            If ChkSubFolders.Checked = True Then
                blnSubFld = True
            Else
                blnSubFld = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
