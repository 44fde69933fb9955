' Checks out the items a user picked in the explorer tree or grid, keeps the UI in step with the
' result, and stamps thumbnails with checkout or file-type icons. CheckOut gathers grid row
' handles or the focused tree path, and lets GetDepend_Files_Folders put rows that share a stem
' with a selected assembly or HTML file in front of them. It then takes options from frmCheckOut
' or saved settings and checks each item's existence, rights and lock before calling
' clsCheckInCheckout.Checkout. The shared list arrdepend_files_Names is cleared at the start of
' each CheckOut, filled during the dependency lookup, and later decides whether a row counts as a
' dependent. Grid cells, tree state icons and the information panel are updated for each item, and
' summary messages are shown once after the loop.
Imports DevExpress
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports System.Management
Imports System.Security.Cryptography
Imports System.Drawing
Imports System.Collections.Generic
Imports System.Reflection
Imports DevExpress.XtraGrid.Columns.GridColumn
Imports DocsVault
Imports GalbeRio
Imports System.IO.Path
Imports System.Linq
Imports System.Collections
Imports System.Security
Imports Microsoft.Office.Interop

Namespace ZenvaVan
Partial Public Class clsFile
#Region "Dependent Files"
    ''' <summary>
    ''' Adds rows that look like companions of selected files to the grid selection. For each
    ''' selected row whose extension is in the dependent list, it scans the whole table behind the
    ''' active view: for .sldasm it matches names containing the text before the first dot, and for
    ''' .htm/.html the name without its last extension. Each match that is visible in the view gets
    ''' its upper-cased name added to arrdepend_files_Names, and its row handle is inserted at the
    ''' front of arrcheckout unless already there. Example: selecting Motor.SLDASM matches
    ''' Motor.SLDPRT and Motor.SLDASM itself, so both names are recorded but only the new handle is
    ''' inserted.
    ''' </summary>
    Private Shared Function GetDepend_Files_Folders(ByRef arrcheckout As ArrayList)
        Dim arrOpen As New ArrayList
        Dim dtDepend As New DataTable
        Dim strfilename As String
        Dim extn As String

        Try
            ' The selection is copied into its own list, so handles inserted into arrcheckout are
            ' never expanded again by this loop.
            arrOpen.AddRange(objMain.gvActiveView.GetSelectedRows)
            Dim dcDepend As DataColumn = New DataColumn("Dependnc", Type.GetType("System.String"))
            dtDepend.Columns.Add(dcDepend)
            dtDepend.AcceptChanges()
            For i As Integer = 0 To arrOpen.Count - 1
                strfilename = CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrOpen(i)), "Name"))
                extn = Path.GetExtension(strfilename)
                If Check_Dependencies(extn) = True Then
                    If extn.ToLower = ".sldasm" Then
                        Dim dtsel = From rowsel As DataRow In TryCast(objMain.gvActiveView.DataSource, DataView).Table
                        ' The stem is everything before the first dot, so "A.B.sldasm" gives "a".
                        ' The match is a case-insensitive substring test against every row name.
                        Dim rowQuery = From row In dtsel Where (row!Name.ToString.ToLower.Contains(strfilename.Substring(0, strfilename.IndexOf(".")).ToLower))
                        For Each row As DataRow In rowQuery
                            ' LocateByValue searches the view's Name column from handle 0. Rows
                            ' that exist in the table but are filtered out of the view give a
                            ' negative handle and are skipped.
                            Dim i1 As Integer = objMain.gvActiveView.LocateByValue(0, objMain.gvActiveView.Columns("Name"), row("Name"))
                            If i1 >= 0 Then
                                ' The name is recorded even when its handle is already queued, so
                                ' the selected file is listed as its own dependent and a name can
                                ' appear more than once.
                                arrdepend_files_Names.Add(row("Name").ToString.ToUpper)
                                If arrcheckout.Contains(i1) <> True Then
                                    arrcheckout.Insert(0, i1) ' Adding this row in the index 0 so that, we don't have to do the re-order the por array index
                                End If
                            End If
                        Next
                    ElseIf extn.ToLower = ".htm" = True Or extn.ToLower = ".html" = True Then
                        Dim fname As String = Path.GetFileNameWithoutExtension(strfilename)
                        ' Here the stem drops only the final extension, via
                        ' GetFileNameWithoutExtension, and is tested as a substring of the
                        ' lower-cased row name.
                        Dim rowQuery = From row As DataRow In TryCast(objMain.gvActiveView.DataSource, DataView).Table Where (row!Name.ToString.ToLower.Contains(fname) = True)
                        For Each row As DataRow In rowQuery
                            Dim i1 As Integer = objMain.gvActiveView.LocateByValue(0, objMain.gvActiveView.Columns("Name"), row("Name"))
                            If i1 >= 0 Then
                                arrdepend_files_Names.Add(row("Name").ToString.ToUpper)
                                If arrcheckout.Contains(i1) <> True Then
                                    arrcheckout.Insert(0, i1) ' Adding this row in the index 0 so that, we don't have to do the re-order the por array index
                                End If
                            End If
                        Next
                    End If
                End If
            Next

        Catch ex As Exception
            ' Errors are logged and shown only when show_error is on; handles already inserted
            ' stay in arrcheckout.
            ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function
#End Region
    ''' <summary>
    ''' Reports whether an extension is in arrDependnt_fls_fldrs. The argument is upper-cased before
    ''' the lookup, so entries must be stored upper-case with the leading dot that Path.GetExtension
    ''' returns. On an exception it logs and falls through, returning False.
    ''' </summary>
    Private Shared Function Check_Dependencies(ByVal strext As String) As Boolean
        Try
            If arrDependnt_fls_fldrs.Contains(strext.ToUpper) = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Runs a full checkout of the current selection. It returns False only when the form starts
    ''' closed or an exception occurs; cancel and normal completion both return True.
    ''' blnScanCheckout skips the options dialog and checks out with all parameters False. The
    ''' shared flags blnAccessPath, blnCheckoutScan and blnGlbCheckRights are set True on entry;
    ''' blnCheckoutScan is cleared on cancel or on any failed grid checkout.
    ''' </summary>
    Public Shared Function CheckOut(Optional ByVal blnScanCheckout As Boolean = False) As Boolean
        Dim arrCheckOut As New ArrayList   'list of item to be checkout
        Dim Path As String, OwnerId As String
        Dim SEID As String
        Dim dtResult As DataTable
        Dim r1 As DataRow
        Dim endnode As TreeListNode
        Dim blnDependFl_link As Boolean   'To know if current (for) variable of arrcheckout arraylist is a dependent file or not 
        Dim frmobj As New frmCheckOut   ' Form object 
        Dim objclsFile As New clsCheckInCheckout(False, "", "")
        Dim blnnochkout As Boolean = True  'for paticular file.. no file (greyed out file) click - to know checkout file/folder has right or not 
        Dim blnIsCheckedOut As Boolean = False ' to know if values are checked out right now 

        Dim extn As String

        Dim blnShortCutFl As Boolean = False


        blnAccessPath = True
        blnCheckoutScan = True
        blnGlbCheckRights = True

        Try

            ' Names left over from a previous call must not carry into this run, because they
            ' decide below which rows are treated as dependents.
            arrdepend_files_Names.Clear()
            If CBool(frmobj.blnClose) = True Then
                blnCheckoutScan = False
                Return False
            End If

            ' A tree checkout queues a one-element string array holding the focused node's path,
            ' not a row handle. The loops below read the focused node directly in that case.
            If blnClickOnGrid = False Then 'that means its from Treeview
                Dim str1(0) As String
                str1(0) = CType(objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")), String)
                arrCheckOut.Add(str1)
            Else 'From Grid
                Dim row2 As Array = objMain.gvActiveView.GetSelectedRows
                arrCheckOut.AddRange(row2)
                ' Dependents are inserted ahead of the selected handles, so they are processed
                ' first.
                GetDepend_Files_Folders(arrCheckOut) ' Send the ref of arrcheckout and athe end this will update with dependent file index.
            End If

            If arrCheckOut Is Nothing Then
                If blnClickOnGrid = True Then
                    objMain.GridSelectionMenu(False, "E", "N", False)
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
                Return True
            End If

            ' Decides blnDependFl_link. It becomes True, and the loop stops, at the first row
            ' whose ID starts with "FD" and that was not pulled in as a dependent; dependent "FD"
            ' rows are skipped, and any other row sets it False. Rows with an empty ID leave it
            ' unchanged, and the tree always sets True. Example: a .docx handle followed by an
            ' unrelated FD row gives True.
            For i As Int16 = 0 To arrCheckOut.Count - 1
                If blnClickOnGrid = True Then 'From Grid
                    'If checking out corresponding linked file then we dont want to checkout linkto file
                    If objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                        If objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("ID")).ToString().Substring(0, 2) = "FD" Then
                            If arrdepend_files_Names.Contains(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), "Name").ToString.ToUpper) Then
                                Continue For
                            Else
                                blnDependFl_link = True
                                Exit For
                            End If
                        Else
                            blnDependFl_link = False
                        End If
                    End If
                Else
                    blnDependFl_link = True ' For tree view
                End If
            Next

            ' Options come from the dialog or from settings only for interactive checkouts; a scan
            ' checkout goes to the else branch with all-False parameters.
            If blnScanCheckout = False Then
                ' When the ShowCheckoutForm setting reads False, the dialog is prefilled here and
                ' shown. Otherwise the settings are applied directly and blnClose is forced False
                ' so processing continues.
                If CBool(getXml("ShowCheckoutForm")) = False Then
                    ' FD or tree checkout: the subfolder choice comes from SubFolderFileCheckout,
                    ' opening is disabled, and no open mode is selected (index -1).
                    If blnDependFl_link = True Then
                        frmobj.blnFileCheckout = False
                        frmobj.blnSubFld = CBool(getXml("SubFolderFileCheckout"))
                        frmobj.ChkSubFolders.Checked = frmobj.blnSubFld
                        frmobj.ChkSubFolders.Enabled = True
                        frmobj.rbtnOpen.Enabled = False
                        frmobj.chkOpenFile.Checked = False
                        frmobj.chkOpenFile.Enabled = False
                        frmobj.rbtnOpen.SelectedIndex = -1
                    Else
                        frmobj.blnFileCheckout = True
                        frmobj.blnSubFld = False
                        frmobj.ChkSubFolders.Checked = False
                        frmobj.ChkSubFolders.Enabled = False
                        ' The open choice is offered only for a single item. A DefaultApplication
                        ' value of "True" picks index 0; anything else picks index 1.
                        If arrCheckOut.Count = 1 Then
                            frmobj.rbtnOpen.Enabled = True
                            If CStr(getXml("DefaultApplication")) = "True" Then
                                frmobj.rbtnOpen.SelectedIndex = 0
                            Else
                                frmobj.rbtnOpen.SelectedIndex = 1
                            End If
                        Else
                            frmobj.blnFileCheckout = False
                            frmobj.rbtnOpen.Enabled = False
                        End If
                    End If

                    frmobj.ShowDialog()
                Else
                    If blnDependFl_link = True Then
                        frmobj.blnOpenFile = False
                        frmobj.blnSubFld = CBool(getXml("SubFolderFileCheckout"))
                    Else
                        ' Without the dialog, opening follows checkoutfileopen, and the open mode
                        ' follows DefaultApplication with the same index mapping as above.
                        frmobj.blnOpenFile = CBool(getXml("checkoutfileopen"))
                        If frmobj.blnOpenFile = True Then
                            If CStr(getXml("DefaultApplication")) = "True" Then
                                frmobj.rbtnOpen.SelectedIndex = 0
                            Else
                                frmobj.rbtnOpen.SelectedIndex = 1
                            End If
                        End If
                    End If
                    frmobj.blnClose = False
                End If

                If frmobj.blnClose = True Then ' true means cancel button is click
                    If blnClickOnGrid = True Then 'From Grid
                        objMain.GridSelectionMenu(False, "E", "N", False)
                    Else
                        objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                    End If
                    blnCheckoutScan = False
                    Return True
                Else
                    ' The third argument is False only for open-mode index 0; index 1 and the
                    ' unselected -1 both pass True.
                    If frmobj.rbtnOpen.SelectedIndex = 0 Then
                        objclsFile.SetCheckoutParameter(frmobj.blnOpenFile, frmobj.blnSubFld, False)
                    Else
                        objclsFile.SetCheckoutParameter(frmobj.blnOpenFile, frmobj.blnSubFld, True)
                    End If
                End If
            Else
                objclsFile.SetCheckoutParameter(False, False, False)
            End If

            ' Shows A129 for non-FD checkouts with opening on when the queued count and the
            ' dependent-name count differ by more than five. Example: 8 handles and 1 name differ
            ' by 7, so the message appears; 4 handles and 2 names do not.
            If (IIf(arrCheckOut.Count > arrdepend_files_Names.Count, arrCheckOut.Count - arrdepend_files_Names.Count, arrdepend_files_Names.Count - arrCheckOut.Count) > 5 And blnDependFl_link = False And frmobj.blnOpenFile = True) Then
                XtraMessageBox.Show(Message("A129"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Each queued item is checked for a path, existence, rights and an existing lock
            ' before checkout. Failures only set flags, so every item is still tried and each
            ' message is shown once after the loop.
            For i As Int16 = 0 To arrCheckOut.Count - 1
                If blnClickOnGrid = False Then
                    'from tree
                    path = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")).ToString
                    path = path.ToString.Substring(path.LastIndexOf("\") + 1) ' Make to null otherwise error is giving on check the file folder existence.
                    If objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID")).ToString IsNot Nothing Then
                        SEID = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID")).ToString
                        OwnerId = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID")).ToString
                    Else
                        SEID = Nothing
                    End If
                Else
                    'Check for shortcut file . if shortcut file , then path will be original file to be checkout
                    If objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                        ' A LinkTo value is used whole, without trimming it to its last segment.
                        path = objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("LinkTo")).ToString
                    Else
                        path = objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("Path")).ToString
                        ' Same last-segment trim as in the tree branch.
                        path = path.ToString.Substring(path.LastIndexOf("\") + 1)
                    End If
                    If objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("SEID")) IsNot Nothing Then
                        SEID = CType(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("SEID")), String)
                        OwnerId = CType(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("OWNERID")), String)
                    Else
                        SEID = Nothing
                    End If
                End If

                If path.ToString <> "" Then
                    If IsFileFolderExist(path.ToString) = True Then
                        'Check for the Overwrite right on the folder
                        If FileFolderRight(SEID, OwnerId, RIGHT.OVERWRITEANDDELETE, path, Nothing) = True OrElse FileFolderRight(SEID, OwnerId, RIGHT.CREATEVERSION, path, Nothing) = True Then
                            ' When index 5, the sixth item, reaches this point, the parameters are
                            ' reset to all False and stay that way for the rest of the loop. Items
                            ' 0 to 4 keep the chosen options. The reset does not happen if item 5
                            ' fails the checks above.
                            If i = 5 Then
                                objclsFile.SetCheckoutParameter(False, False, False)
                            End If
                            If IsCheckOut(path) = False Then   ' Not Checked out by others 
                                If blnClickOnGrid = False Then  'For tree
                                    ' Checkout takes a DataRow, so the tree node's values are
                                    ' copied into a one-row table: ID gets the trimmed key, path
                                    ' the full path, and Name the first tree column.
                                    dtResult = New DataTable
                                    dtResult.Columns.Add("ID")
                                    dtResult.Columns.Add("path")
                                    dtResult.Columns.Add("Name")
                                    dtResult.Columns.Add("SEID")
                                    dtResult.Columns.Add("OWNERID")
                                    r1 = dtResult.NewRow()
                                    r1("ID") = path
                                    r1("path") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")).ToString
                                    r1("Name") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns(0)).ToString
                                    r1("SEID") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID"))
                                    r1("OWNERID") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID"))
                                    objclsFile.Checkout(r1)
                                    ' The state icon is looked up with the "AUM" prefix on the
                                    ' node's ICONID, and the node is then passed to RefreshTree.
                                    objMain.trvExplorer.FocusedNode.StateImageIndex = GetIconIDX("AUM" & objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("ICONID")).ToString, 1, False)
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                    ''Update information after finish checkout the file/folder.
                                    If (objMain.PnlBottom Is Nothing OrElse objMain.PnlBottom.Visible = False) Then
                                    Else
                                        ' The cached General table is removed before
                                        ' TabInformation runs for the selected tab, so no General
                                        ' table from before the checkout remains in dsInfo.
                                        If objMain.dsInfo.Tables.Contains("General") Then
                                            objMain.dsInfo.Tables.Remove("General")
                                        End If
                                        ' blnClickOnGrid is always False in this branch, so the
                                        ' trimmed path is what gets passed.
                                        If blnClickOnGrid = True Then
                                            objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                        Else
                                            objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, path)
                                        End If
                                    End If
                                Else
                                    ' Opening is switched off for a file pulled in as a dependent
                                    ' that is not itself selected. It is set back to True only after
                                    ' a successful checkout, so the next item starts with opening
                                    ' enabled.
                                    If (arrdepend_files_Names.Contains(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), "Name").ToString.ToUpper)) AndAlso Not objMain.gvActiveView.IsRowSelected(CInt(arrCheckOut(i))) AndAlso objclsFile.FileOpen_dependFl = True Then
                                        objclsFile.FileOpen_dependFl = False
                                    End If

                                    ' Grid rows are passed straight from the view. On success
                                    ' FileOpen_dependFl is set back to True, and the row's icon
                                    ' and its Check Out and Out By cells are set for the current
                                    ' user.
                                    If objclsFile.Checkout(objMain.gvActiveView.GetDataRow(CInt(arrCheckOut(i)))) = True Then
                                        objclsFile.FileOpen_dependFl = True
                                        If (objMain.gvActiveView.GetDataRow(CInt(arrCheckOut(i)))("ID").ToString.Substring(0, 2) = "FD") Then
                                            ' ICON holds an index into IconArrayMain, possibly
                                            ' followed by "Me" or "Others", which is stripped
                                            ' first; for example "12Me" becomes 12. The entry
                                            ' found there is then mapped to an image index by
                                            ' GetIconIDX.
                                            objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOut(i)), "Icon", GetIconIDX(CStr(IconArrayMain(CInt(objMain.gvActiveView.GetDataRow(CInt(arrCheckOut(i)))("ICON").ToString.Replace("Me", "").Replace("Others", "")))), 1, False))
                                            ' If a tree node with the same Path is loaded, it gets
                                            ' the same "AUM" state icon as a tree checkout and is
                                            ' refreshed.
                                            If (objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("Path"))) IsNot Nothing) Then
                                                endnode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), objMain.gvActiveView.Columns("Path")))
                                                endnode.StateImageIndex = GetIconIDX("AUM" & endnode.Item(objMain.trvExplorer.Columns("ICONID")).ToString, 1, False)
                                                objMain.RefreshTree(endnode)
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOut(i)), "Check Out", strUserId)
                                            objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOut(i)), "Out By", strUserName)
                                        Else
                                            extn = GetExtension(CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), "Name")))
                                            blnShortCutFl = False
                                            ' For a shortcut the icon follows the target's
                                            ' extension, so "Plan.xlsx.lnk" gives ".xlsx", and
                                            ' blnShortCutFl is passed to GetIconIDX. The test is
                                            ' case-sensitive, so only a lower-case ".lnk" is
                                            ' recognised.
                                            If extn = ".lnk" Then
                                                extn = GetExtension(GetFileNameWithoutExtension(CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOut(i)), "Name"))))
                                                blnShortCutFl = True
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOut(i)), "Icon", GetIconIDX(extn, 1, blnShortCutFl))
                                            objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOut(i)), "Check Out", strUserId)
                                            objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOut(i)), "Out By", strUserName)
                                        End If
                                        If (objMain.PnlBottom Is Nothing OrElse objMain.PnlBottom.Visible = False) Then
                                        Else
                                            If objMain.dsInfo.Tables.Contains("General") Then
                                                objMain.dsInfo.Tables.Remove("General")
                                            End If
                                            ' blnClickOnGrid is always True here, so
                                            ' TabInformation receives an empty path.
                                            If blnClickOnGrid = True Then
                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                            Else
                                                objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(CInt(arrCheckOut(i)))("ID").ToString)
                                            End If
                                        End If
                                    Else
                                        ' A failed checkout clears blnCheckoutScan and leaves
                                        ' FileOpen_dependFl as it was, which may be False for the
                                        ' next item.
                                        blnCheckoutScan = False
                                    End If
                                End If

                            Else
                                ' The item is already checked out, so it is skipped and A137 is
                                ' shown once after the loop.
                                blnIsCheckedOut = True
                            End If
                        Else
                            blnnochkout = False
                        End If
                    Else
                        If path.Trim <> "" Then
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Next

            ' For a single FD or tree item with rights, the local checkout folder is created if
            ' needed and then opened. Its path is strCheckoutFilePath plus the second
            ' '>'-separated part of GetPath for the last processed path. A result without '>'
            ' makes the index access throw, and the catch returns False.
            If blnDependFl_link = True And arrCheckOut.Count = 1 And blnnochkout = True Then
                Dim CheckoutPath = getXml("CheckoutPath")
                Dim spath1() As String = (GetPath(path, "N").ToString).Split(">")
                If Not Directory.Exists(strCheckoutFilePath.ToString + spath1(1).ToString) Then
                    Directory.CreateDirectory(strCheckoutFilePath.ToString + spath1(1).ToString())
                End If
                ' Process.Start on a directory path hands it to the shell, which opens it as a
                ' folder window.
                Process.Start(strCheckoutFilePath.ToString + spath1(1).ToString)
            End If

            ' The rights warning A174 is shown once for the whole run. Both flags are then set
            ' back to True, so the shared blnGlbCheckRights does not carry a False into the next
            ' call.
            If ((blnnochkout = False) Or (blnGlbCheckRights = False)) Then

                XtraMessageBox.Show(Message("A174"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                blnnochkout = True
                blnGlbCheckRights = True
            End If

            If blnIsCheckedOut Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' After the grid data is refreshed, the menus are re-evaluated for whichever source
            ' started the checkout, just as on cancel.
            objMain.gvActiveView.RefreshData()

            'Enable Disable Main menu based on grid visible
            If blnClickOnGrid = True Then 'From Grid
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If

            Return True


        Catch ex As Exception
            ' Any exception, including one from the dialog or a checkout call, ends the run with
            ' False; nothing reverts the items processed before it.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            ' The form is disposed on every exit path, including the early returns.
            frmobj.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Stamps an image in place and returns the same instance. With blnchkout it overlays the
    ''' embedded CheckbyMe.ico at the bottom-right corner; otherwise it draws the image-list icon
    ''' for extn at the top-left. On an exception it logs and returns Nothing.
    ''' </summary>
    Public Shared Function customiseImage_forThumbnail(ByVal img As Image, ByVal blnchkout As Boolean, ByVal blnfolder As Boolean, Optional ByVal extn As String = Nothing) As System.Drawing.Image
        Dim checkimagePath As String
        Dim checkicon As Icon = Nothing
        Dim grphc As Graphics
        Dim grphc1 As System.Drawing.Graphics
        Dim fileExt As Image
        Dim grphc2 As System.Drawing.Graphics

        Try
            If blnchkout = True Then
                checkimagePath = "CheckbyMe.ico"
                ' The resource name is resolved relative to clsFile's namespace, so the icon must
                ' be embedded under that namespace.
                Using resStream As Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(clsFile), checkimagePath)
                    checkicon = New Icon(resStream)
                End Using
                ' Folder and file images are stamped in exactly the same way.
                If blnfolder = True Then
                    grphc = Graphics.FromImage(img)
                    ' The rectangle starts 16 pixels in from the right and bottom edges, and
                    ' DrawIconUnstretched keeps the icon's own size. On a 96x96 image, a 16x16
                    ' icon is drawn at 80,80 and fills the corner.
                    grphc.DrawIconUnstretched(checkicon, New Rectangle(img.Width - 16, img.Height - 16, img.Width, img.Height))
                    customiseImage_forThumbnail = img
                    grphc.Dispose()
                Else
                    grphc1 = Graphics.FromImage(img)
                    grphc1.DrawIconUnstretched(checkicon, New Rectangle(img.Width - 16, img.Height - 16, img.Width, img.Height))
                    customiseImage_forThumbnail = img
                    grphc1.Dispose()
                End If
            Else
                ' GetIconIDX is called with 0 here, whereas the checkout code above passes 1. The
                ' chosen image is drawn at its own size at 0,0.
                fileExt = objMain.imglstMain.Images(GetIconIDX(extn, 0, False))
                grphc2 = Graphics.FromImage(img)
                grphc2.DrawImageUnscaled(fileExt, New Point(0, 0))
                customiseImage_forThumbnail = img
                grphc2.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The icon is released whether or not drawing succeeded; img stays with the caller,
            ' since it is the object returned.
            If checkicon IsNot Nothing Then
                checkicon.Dispose()
            End If
        End Try
    End Function

End Class
End Namespace
