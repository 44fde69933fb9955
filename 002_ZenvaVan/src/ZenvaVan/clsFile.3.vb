' Implements the check-in and undo-checkout commands for either the focused tree node or the
' selected grid rows, chosen by the shared blnClickOnGrid flag. CheckIn gathers the targets,
' decides whether the include-subfolders option can be offered, runs the check-in dialog and
' returns its keep-checked-out choice through a ByRef argument. UndoCheckOut walks the targets,
' checks existence and then ownership or the UNDOCHECKOUT right, calls
' clsCheckInCheckout.UndoCheckout for each, and then resets icons, checkout columns and the
' information panel. Both set blnGlbCheckRights to True at the start and update the menu through
' GridSelectionMenu or MenuOnKeyUp at the end. Both log exceptions and return False.
Imports ZenvaVan.MainModule
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports OpenVault
Imports DVProIPC
Imports System.Data.OleDb
Imports GalbeRio
Imports DevExpress.XtraTreeList

Namespace ZenvaVan
Partial Public Class clsFile


    ''' <summary>
    ''' Returns True whenever no exception occurs, including when the user cancels; cancellation is
    ''' reported only through the shared blnCheckinClose flag. The scan arguments are just forwarded
    ''' to the form, and blnScankeepCheckout is overwritten with the form's blnCheckout value after
    ''' the dialog closes.
    ''' </summary>
    Public Shared Function CheckIn(Optional ByVal blnScancheckin As Boolean = False, Optional ByRef blnScankeepCheckout As Boolean = True, Optional ByRef myScanRow As DataRow = Nothing, Optional ByVal mode As OpenMode = OpenMode.other, Optional ByVal Fileid As String = "") As Boolean
        Dim blnDependExists As Boolean
        blnGlbCheckRights = True
        Try
            ' The dependency name list is shared, so clearing it first keeps names from an earlier
            ' call out of the subfolder decision below.
            arrdepend_files_Names.Clear()
            Dim frmChkin As New frmCheckin_new(Fileid, mode, "", "")
            frmChkin.blnScancheckin = blnScancheckin
            frmChkin.blnScankeepCheckout = blnScankeepCheckout
            frmChkin.myScanRow = myScanRow
            ' Tree mode stores a one-element string array holding the node's Path, while grid mode
            ' stores integer row handles, so later code reads the list items according to
            ' blnClickOnGrid.
            If blnClickOnGrid = False Then
                Dim currRow(0) As String
                currRow(0) = CStr(objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")))
                frmChkin.arrCheckInobj.Add(currRow)
            Else
                Dim arrobj As System.Array
                arrobj = objMain.gvActiveView.GetSelectedRows
                frmChkin.arrCheckInobj.AddRange(arrobj)
                ' Called before the loop, which then compares folder names with
                ' arrdepend_files_Names.
                GetDepend_Files_Folders(frmChkin.arrCheckInobj)
            End If
            ' If the list is Nothing, the menu state is refreshed and True is returned without
            ' showing the dialog.
            If frmChkin.arrCheckInobj Is Nothing Then
                If blnClickOnGrid Then
                    objMain.GridSelectionMenu(False, "E", "N", False)
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
                CheckIn = True
                Exit Function
            End If
            ' In grid mode the loop stops with blnDependExists True at the first folder row (ID
            ' starting with FD) whose upper-cased name is not in the dependency list. Folder rows
            ' found in the list are skipped, non-folder rows set the flag to False, and rows with
            ' an empty ID leave it unchanged. For example, a file row plus a listed folder row
            ' DOCS ends False. In tree mode the flag is always True.
            For intloop As Short = 0 To frmChkin.arrCheckInobj.Count - 1
                If blnClickOnGrid Then
                    If objMain.gvActiveView.GetRowCellValue(CInt(frmChkin.arrCheckInobj(intloop)), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                        If objMain.gvActiveView.GetRowCellValue(CInt(frmChkin.arrCheckInobj(intloop)), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                            If arrdepend_files_Names.Contains(objMain.gvActiveView.GetRowCellValue(CInt(frmChkin.arrCheckInobj(intloop)), "Name").ToString.ToUpper) Then
                                Continue For
                            Else
                                blnDependExists = True
                                Exit For
                            End If
                        Else
                            blnDependExists = False
                        End If
                    End If
                Else
                    'for tree -subfolder
                    blnDependExists = True
                End If

            Next intloop
            ' Starts from the saved SubFolderFileCheckin setting. When no qualifying folder was
            ' found, the checkbox is forced to unchecked and disabled.
            frmChkin.ChkSubFolders.Checked = CBool(getXml("SubFolderFileCheckin"))
            If blnDependExists = True Then
                frmChkin.ChkSubFolders.Enabled = True
            Else
                frmChkin.ChkSubFolders.Checked = False
                frmChkin.ChkSubFolders.Enabled = False
            End If
            ' Any result other than Cancel counts as proceeding.
            If (frmChkin.ShowDialog() = DialogResult.Cancel) Then
                blnCheckinClose = True
            Else
                blnCheckinClose = False
            End If
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If

            ' Read before Dispose, because the value is held on the form.
            blnScankeepCheckout = frmChkin.blnCheckout
            frmChkin.Dispose()
            CheckIn = True

        Catch ex As Exception
            ' Errors are only logged, and the caller sees False.
            WriteLog(ex.ToString)
            CheckIn = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True whenever no exception occurs, even if some items were skipped. Denied items are
    ''' reported together in one message after the loop, and items for which IsFileFolderExist is
    ''' False are skipped without any message.
    ''' </summary>
    Public Shared Function UndoCheckOut() As Boolean
        Dim arrCheckOutobj As New System.Collections.ArrayList
        Dim currPath As String
        Dim blnCheckIn As Boolean
        Dim blnCheckOut As Boolean
        ' One clsCheckInCheckout instance performs the undo for every target.
        Dim clsUndo As New clsCheckInCheckout(False, "", "")
        Dim strSEID, strOwnerID As String
        ' Starts True and is set False when an existing item is neither checked out by the current
        ' user nor covered by the UNDOCHECKOUT right.
        blnCheckOut = True
        blnGlbCheckRights = True
        Try
            If blnClickOnGrid = False Then
                Dim currRow(0) As String
                currRow(0) = CStr(objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")))
                arrCheckOutobj.Add(currRow)
            Else
                Dim arrobj As System.Array
                arrobj = objMain.gvActiveView.GetSelectedRows
                arrCheckOutobj.AddRange(arrobj)
                GetDepend_Files_Folders(arrCheckOutobj)
            End If

            ' If the list is Nothing, the function returns True without touching cursor or menu.
            If arrCheckOutobj Is Nothing Then
                UndoCheckOut = True
                Exit Function
            End If
            WaitCursor()
            ' In tree mode the list has one element, so the loop runs once and reads everything
            ' from the focused node rather than from the list item.
            For intloop As Short = 0 To arrCheckOutobj.Count - 1

                If blnClickOnGrid = False Then

                    currPath = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")).ToString
                    ' Keeps only the text after the last backslash, e.g. A\B\C becomes C. With no
                    ' backslash, LastIndexOf gives -1, so the whole string is kept.
                    currPath = currPath.ToString.Substring(currPath.LastIndexOf("\") + 1)
                    ' Without an SEID value, strSEID is passed to FileFolderRight as Nothing.
                    If Not objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID")) Is Nothing Then
                        strSEID = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID")).ToString
                        strOwnerID = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID")).ToString
                    Else
                        strSEID = Nothing
                    End If

                Else

                    ' A non-empty LinkTo value takes precedence over ID as the identifier used for
                    ' the existence, ownership and rights checks.
                    If objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then
                        currPath = objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("LinkTo")).ToString
                    Else
                        currPath = objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("ID")).ToString
                    End If

                    If Not objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("SEID")) Is Nothing Then
                        strSEID = CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("SEID")))
                        strOwnerID = CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("OWNERID")))
                    Else
                        strSEID = Nothing
                    End If
                End If
                If IsFileFolderExist(currPath.ToString) = True Then
                    ' Being the one who checked the item out is enough. Because OrElse
                    ' short-circuits, FileFolderRight is consulted only otherwise.
                    If IsCheckoutByMe(currPath.ToString) = True OrElse FileFolderRight(strSEID, strOwnerID, RIGHT.UNDOCHECKOUT, currPath, Nothing) Then
                        If blnClickOnGrid = False Then
                            ' The tree offers no DataRow, so a one-row table with ID, path, Name,
                            ' SEID and OWNERID columns is built from the node's cells and passed
                            ' to UndoCheckout.
                            Dim dtb As New DataTable
                            dtb.Columns.Add("ID")
                            dtb.Columns.Add("path")
                            dtb.Columns.Add("Name")
                            dtb.Columns.Add("SEID")
                            dtb.Columns.Add("OWNERID")
                            Dim objdrw As DataRow
                            objdrw = dtb.NewRow
                            objdrw.Item("ID") = currPath
                            objdrw.Item("path") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")).ToString
                            ' Name is the second segment of GetPath's "N" result split on '>', so
                            ' that result must contain at least one '>'.
                            Dim temp() As String = GetPath(currPath, "N").Split(">")
                            objdrw.Item("Name") = temp(1)
                            objdrw.Item("SEID") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("SEID"))
                            objdrw.Item("OWNERID") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("OWNERID"))
                            clsUndo.UndoCheckout(objdrw)
                            ' The new state icon comes from the current icon's name in
                            ' IconArrayMain, with every "Me" and "Others" substring removed,
                            ' looked up again with GetIconIDX.
                            objMain.trvExplorer.FocusedNode.StateImageIndex = GetIconIDX(IconArrayMain(objMain.trvExplorer.FocusedNode.StateImageIndex).ToString.Replace("Me", "").Replace("Others", ""))
                            objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                            ' When the panel exists and is visible, the General table is dropped
                            ' from dsInfo before TabInformation is called for the selected tab
                            ' page.
                            If Not objMain.PnlBottom Is Nothing AndAlso Not objMain.PnlBottom.Visible = False Then
                                If objMain.dsInfo.Tables.Contains("General") Then
                                    objMain.dsInfo.Tables.Remove("General")
                                End If
                                If blnClickOnGrid Then
                                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                Else
                                    objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, currPath)
                                End If
                            End If
                        Else
                            ' Grid rows are updated only when UndoCheckout reports success.
                            blnCheckIn = clsUndo.UndoCheckout(objMain.gvActiveView.GetDataRow(CInt(arrCheckOutobj(intloop))))
                            If blnCheckIn Then
                                ' For a folder row, the matching tree node with the same Path is
                                ' also updated and refreshed, so tree and grid show the same icon.
                                If objMain.gvActiveView.GetDataRow(CInt(arrCheckOutobj(intloop)))("ID").ToString.Substring(0, 2) = "FD" Then
                                    objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Icon", GetIconIDX(IconArrayMain(objMain.gvActiveView.GetDataRow(CInt(arrCheckOutobj(intloop)))("Icon")).ToString.Replace("Me", "").Replace("Others", "")))
                                    If Not objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("Path"))) Is Nothing Then
                                        Dim asActiveNode As TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), objMain.gvActiveView.Columns("Path")))
                                        asActiveNode.StateImageIndex = GetIconIDX(IconArrayMain(CInt(objMain.gvActiveView.GetDataRow(CInt(arrCheckOutobj(intloop)))("Icon"))).ToString.Replace("Me", "").Replace("Others", ""))
                                        objMain.RefreshTree(asActiveNode)
                                    End If
                                    objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Check Out", DBNull.Value)
                                    objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Out By", "")
                                Else
                                    Dim strExtation As String
                                    Dim lnkFile As Boolean = False
                                    ' File icons are rebuilt from the extension. For a shortcut,
                                    ' the extension before .lnk is used: report.pdf.lnk gives
                                    ' .pdf, with lnkFile True.
                                    strExtation = Path.GetExtension(CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), "Name")))
                                    If strExtation = ".lnk" Then
                                        strExtation = Path.GetExtension(Path.GetFileNameWithoutExtension(CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), "Name"))))
                                        lnkFile = True
                                    End If
                                    objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Icon", GetIconIDX(strExtation, 0, lnkFile))
                                    ' Only a Bitmap thumbnail is replaced with the large icon for
                                    ' the file's extension; other thumbnail values are left as
                                    ' they are.
                                    If TypeOf objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), "Thumbnail") Is Bitmap Then
                                        objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Thumbnail", getLargeIcon(Path.GetExtension(CStr(objMain.gvActiveView.GetRowCellValue(CInt(arrCheckOutobj(intloop)), "Name")))))
                                    End If
                                    objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Check Out", DBNull.Value)
                                    objMain.gvActiveView.SetRowCellValue(CInt(arrCheckOutobj(intloop)), "Out By", "")
                                End If
                                ' Inside the grid branch blnClickOnGrid is True, so TabInformation
                                ' receives an empty identifier here.
                                If Not objMain.PnlBottom Is Nothing OrElse Not objMain.PnlBottom.Visible = False Then
                                    If objMain.dsInfo.Tables.Contains("General") Then
                                        objMain.dsInfo.Tables.Remove("General")
                                    End If
                                    If blnClickOnGrid Then
                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, "")
                                    Else
                                        objMain.TabInformation(objMain.TabInfo.SelectedTabPage.Name, objMain.gvActiveView.GetDataRow(CInt(arrCheckOutobj(intloop)))("ID").ToString)
                                    End If
                                End If
                            End If

                        End If
                    Else
                        ' Counted as a rights failure, and the loop continues with the remaining
                        ' items.
                        blnCheckOut = False

                    End If
                End If
            Next intloop
            DefaultCursorSB()
            ' A refusal in this loop, or blnGlbCheckRights turning False during it, produces a
            ' single A174 warning. Both flags are then reset to True for the next command.
            If (blnCheckOut = False Or blnGlbCheckRights = False) Then
                XtraMessageBox.Show(Message("A174"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                blnCheckOut = True
                blnGlbCheckRights = True

            End If
            ' Re-evaluates the menu for the current selection now that checkout states have
            ' changed.
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If

            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            ' The full exception text is shown to the user only when show_error is set.
            If show_error = True Then MsgBox(CType(ex.ToString, String))
            Return False
        End Try
    End Function

End Class
End Namespace
