' Reverses check-outs and prepares cut, copy or drag lists for items chosen in the main form's
' explorer tree or in its grid, depending on the shared blnClickOnGrid flag. Both methods first
' turn the choice into selList. In tree mode that is a one-element array holding the focused
' node's path; in grid mode it is the grid's selected row handles. UndoCheckOut passes each item
' that exists and is checked out by the current user to clsCheckInCheckout, then resets icons,
' check-out columns and tree state. FileCutOrCopy fills the shared arrDragDropList, arrCutCopyList
' or copyStr, chosen by blnDragOrCopy and by whether the source is the search tab, an "LC" root or
' a "DV" root, and errors in either method are logged and give False.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.SqlTypes
Imports System.Security.Cryptography
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Win32
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports OpenDialog

Namespace DranoLia
    Partial Public Class clsFile

#Region "Undo Check out files"
        '***************************************************************************************************************************
        'Purpose:to undo checkout files(for both grid and explorer)
        '***************************************************************************************************************************
        Public Shared Function UndoCheckOut() As Boolean
            Dim objCheckinCheckOut As New clsCheckInCheckout(False)
            Dim arrPath() As String
            Dim strPath As String
            Try
                Dim selList As Array
                If blnClickOnGrid = False Then
                    Dim arr As String() = New String(0) {}
                    arr(0) = objMain.trvExplorer.FocusedNode.GetValue(objMain.trvExplorer.Columns("Path"))
                    selList = arr
                Else
                    selList = objMain.gvActiveView.GetSelectedRows
                End If

                If selList Is Nothing Then Return True
                ' WaitCursor is set here and must be undone by DefaultCursorProf on both the
                ' normal path and the Catch path.
                WaitCursor()

                Dim i As Short
                For i = 0 To selList.Length - 1
                    ' In tree mode selList has one element, so this loop runs once and reads the
                    ' focused node directly rather than the array entry.
                    If blnClickOnGrid = False Then
                        strPath = objMain.trvExplorer.FocusedNode.GetValue(objMain.trvExplorer.Columns("Path")).ToString()
                        ' Keeps only the text after the last backslash, so a path like
                        ' Root\Sub\FD12 gives FD12; that is the key checked below and written as
                        ' the row's ID.
                        strPath = strPath.ToString().Substring(strPath.LastIndexOf("\") + 1)
                    Else
                        ' A non-empty LinkTo takes priority over ID, so for such rows that value
                        ' is what gets checked and undone.
                        If objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("LinkTo")).ToString().Length > 0 Then
                            strPath = objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("LinkTo")).ToString()
                        Else
                            strPath = objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("ID")).ToString()
                        End If


                    End If
                    If IsFileFolderExist(strPath.ToString()) Then
                        If IsCheckoutByMe(strPath.ToString()) Then
                            If blnClickOnGrid = False Then
                                ' UndoCheckout takes a DataRow, so tree mode builds a one-row
                                ' table with ID, path and Name columns to give it the same kind of
                                ' input a grid row provides.
                                Dim dt As New DataTable
                                dt.Columns.Add("ID")
                                dt.Columns.Add("path")
                                dt.Columns.Add("Name")
                                Dim drow As DataRow = dt.NewRow
                                drow("ID") = strPath
                                drow("path") = objMain.trvExplorer.FocusedNode.GetValue(objMain.trvExplorer.Columns("Path")).ToString()
                                ' GetPath with "N" is split on ">" and the second piece becomes
                                ' the name; a result without ">" makes arrPath(1) throw, which
                                ' ends in the Catch and returns False.
                                arrPath = GetPath(strPath, "N").Split(">")
                                drow("Name") = arrPath(1)
                                objCheckinCheckOut.UndoCheckout(drow)
                                ' Resets the node's state image to index 0, then refreshes that
                                ' node so the tree redraws it.
                                objMain.trvExplorer.FocusedNode.StateImageIndex = 0
                                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                            Else
                                ' Only a successful undo updates the grid row; a False result
                                ' leaves icon, columns and tree as they were.
                                If objCheckinCheckOut.UndoCheckout(objMain.gvActiveView.GetDataRow(selList(i))) = True Then
                                    ' IDs starting with "FD" take the folder path: the grid icon
                                    ' becomes 0 and, if the same Path is found in the tree, that
                                    ' node is reset and refreshed so both views agree.
                                    If objMain.gvActiveView.GetDataRow(selList(i)).Item("ID").ToString().Substring(0, 2) = "FD" Then
                                        objMain.gvActiveView.SetRowCellValue(selList(i), "Icon", 0)

                                        If Not objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path"))) Is Nothing Then
                                            Dim trvNode As TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")))
                                            trvNode.StateImageIndex = 0
                                            objMain.RefreshTree(trvNode)
                                        End If
                                    Else
                                        Dim strExt As String = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(selList(i), "Name"))
                                        Dim blnCheckLnk As Boolean = False
                                        ' For a .lnk name the icon follows the inner extension:
                                        ' report.pdf.lnk drops .lnk to give .pdf, and blnCheckLnk
                                        ' is passed as True to GetIconIDX.
                                        If strExt = ".lnk" Then
                                            strExt = Path.GetExtension(IO.Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(selList(i), "Name")))
                                            blnCheckLnk = True
                                        End If
                                        objMain.gvActiveView.SetRowCellValue(selList(i), "Icon", GetIconIDX(strExt, 0, blnCheckLnk))


                                        ' Picture is replaced only when the row has no stored
                                        ' Thumbnail, so existing thumbnails are kept; the large
                                        ' icon uses the raw extension of Name.
                                        If objMain.gvActiveView.GetRowCellValue(selList(i), "Thumbnail") Is DBNull.Value Then
                                            objMain.gvActiveView.SetRowCellValue(selList(i), "Picture", getLargeIcon(Path.GetExtension(objMain.gvActiveView.GetRowCellValue(selList(i), "Name"))))
                                        End If
                                    End If
                                    ' Blanking Check Out and Out By shows the row as no longer
                                    ' checked out without reloading the grid.
                                    objMain.gvActiveView.SetRowCellValue(selList(i), "Check Out", "")
                                    objMain.gvActiveView.SetRowCellValue(selList(i), "Out By", "")


                                    ' When thumbnail view is on, ChangeThumbnail is also given the
                                    ' row's ID and handle.
                                    If blnthumbnail = True Then
                                        objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("ID")).ToString(), "1", selList(i), 0, "")
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The menu refresh matches where the command came from: grid selection in grid
                ' mode, the focused tree node otherwise.
                DefaultCursorProf()
                If blnClickOnGrid = True Then
                    objMain.GridSelectionMenu(False, "E", "N", False)
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
                Return True
            Catch ex As Exception
                ' Restores the cursor because the exception skipped the DefaultCursorProf call
                ' after the loop.
                DefaultCursorProf()
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MsgBox(ex.ToString)
                End If
                Return False
            End Try
        End Function

#End Region

#Region "File Cut Copy"
        '************************************************************************************
        'Purpose:to Copy or cut file
        '************************************************************************************
        Public Shared Function FileCutOrCopy(ByVal focNode As TreeListNode) As Boolean
            ' An empty DataObject used to wipe the clipboard.
            Dim emptyDO As New DataObject
            Dim selList As Array
            Try
                If blnClickOnGrid = False Then
                    Dim arr As String() = New String(0) {}
                    arr(0) = focNode.GetValue("Path")
                    selList = arr
                Else
                    selList = objMain.gvActiveView.GetSelectedRows
                End If

                If selList Is Nothing Then Return True

                ' For a cut or copy (blnDragOrCopy False) the clipboard is cleared first. Only the
                ' LC branch refills it, so after a search or DV copy it stays empty and the items
                ' live in arrCutCopyList; drags leave the clipboard untouched.
                If blnDragOrCopy = False Then
                    Clipboard.SetDataObject(emptyDO)
                End If

                ' The search tab's Tag, not the focused node, picks this branch, so search results
                ' are handled by item key whatever their root.
                If (objMain.tcMain.SelectedTabPage.Tag = "<Search>") Then
                    ' Expects copyStr to hold at least one element; its first entry is blanked and
                    ' the list for the current mode is replaced with a new ArrayList.
                    copyStr(0) = Nothing
                    If blnDragOrCopy = True Then
                        arrDragDropList = New ArrayList
                    Else
                        arrCutCopyList = New ArrayList
                    End If
                    Dim i As Short
                    For i = 0 To selList.Length - 1
                        Dim file_name As String
                        If blnClickOnGrid = False Then
                            ' Column 1 of the focused node is added whole, while only its last
                            ' backslash segment is used for the existence check.
                            file_name = focNode.GetValue(1)
                            If IsFileFolderExist(file_name.ToString().Substring(file_name.LastIndexOf("\") + 1)) Then
                                If InStr(file_name.ToString(), "\") Then
                                    file_name = file_name.ToString().Substring(file_name.LastIndexOf("\") + 1)
                                End If
                                If blnDragOrCopy = True Then
                                    arrDragDropList.Add(focNode.GetValue(1))
                                Else
                                    arrCutCopyList.Add(focNode.GetValue(1))
                                End If
                            Else
                                ' The first missing item stops the loop. Entries already added
                                ' stay in the list and True is still returned, and a drag also
                                ' sets blnDragRight before stopping.
                                XtraMessageBox.Show(Message("A44"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                                If blnDragOrCopy = False Then
                                    Exit For
                                End If
                                blnDragRight = True
                                Exit For
                            End If
                        Else
                            file_name = objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("ID")).ToString()
                            ' Rows with an empty ID are skipped silently, without a message.
                            If file_name <> "" Then
                                If IsFileFolderExist(file_name) Then
                                    If blnDragOrCopy = True Then
                                        arrDragDropList.Add(objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")).ToString())
                                    Else
                                        arrCutCopyList.Add(objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")).ToString())
                                    End If
                                Else
                                    XtraMessageBox.Show(Message("A44"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

                                    If blnDragOrCopy = False Then
                                        Exit For
                                    End If
                                    blnDragRight = True
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                    Return True
                Else
                    Dim rootType As String
                    ' The first two characters of the root node's Tag pick the branch, so
                    ' focusedNode must be set even in grid mode. "LC" fills copyStr with paths,
                    ' while "DV" builds the item list; any other prefix leaves the If without a
                    ' Return, so the function gives the default False.
                    rootType = Mid(focNode.RootNode.Tag, 1, 2)
                    If (rootType = "LC") Then
                        If blnClickOnGrid Then
                            Dim j As Integer = 0
                            Dim i As Integer
                            For i = 0 To selList.Length - 1
                                ' Rows whose Path is DBNull are skipped and j counts only kept
                                ' rows, so three selected rows with one null Path leave copyStr
                                ' with two entries, indexes 0 and 1.
                                If objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")) Is DBNull.Value = False Then
                                    ReDim Preserve copyStr(j)
                                    copyStr(j) = objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")).ToString()
                                    j += 1
                                End If
                            Next
                        Else
                            ' ReDim without Preserve drops earlier contents, so copyStr holds
                            ' exactly the focused node's path.
                            ReDim copyStr(0)
                            copyStr(0) = focNode.GetValue("Path").ToString()
                        End If
                        If Not blnDragOrCopy Then
                            ' A FileDrop DataObject lets other Windows programs paste these paths.
                            ' For a drag nothing goes to the clipboard and the paths stay in
                            ' copyStr.
                            Clipboard.SetDataObject(New DataObject(DataFormats.FileDrop, copyStr))
                            'for pasting from the exisitng search result
                            arrCutCopyList.Clear()
                        End If
                        Return True
                    Else
                        If (rootType = "DV") Then
                            ' Same steps as the search branch: existence is checked per item, and
                            ' the Path column (grid) or column 1 (tree) goes into the list for the
                            ' current mode.
                            copyStr(0) = Nothing
                            If blnDragOrCopy = True Then
                                arrDragDropList = New ArrayList
                            Else
                                arrCutCopyList = New ArrayList
                            End If
                            Dim i As Short
                            For i = 0 To selList.Length - 1
                                Dim file_name As String
                                If blnClickOnGrid = False Then
                                    file_name = focNode.GetValue(1)
                                    If IsFileFolderExist(file_name.ToString().Substring(file_name.LastIndexOf("\") + 1)) Then
                                        If InStr(file_name.ToString(), "\") Then
                                            file_name = file_name.ToString().Substring(file_name.LastIndexOf("\") + 1)
                                        End If
                                        If blnDragOrCopy = True Then
                                            arrDragDropList.Add(focNode.GetValue(1))
                                        Else
                                            arrCutCopyList.Add(focNode.GetValue(1))
                                        End If
                                    Else
                                        XtraMessageBox.Show(Message("A44"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

                                        If blnDragOrCopy = False Then
                                            Exit For
                                        End If
                                        blnDragRight = True
                                        Exit For
                                    End If
                                Else
                                    file_name = objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("ID")).ToString()
                                    If file_name <> "" Then
                                        If IsFileFolderExist(file_name) Then
                                            If blnDragOrCopy = True Then
                                                arrDragDropList.Add(objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")).ToString())
                                            Else
                                                arrCutCopyList.Add(objMain.gvActiveView.GetRowCellValue(selList(i), objMain.gvActiveView.Columns("Path")).ToString())
                                            End If
                                        Else
                                            XtraMessageBox.Show(Message("A44"), strDVTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                                            If blnDragOrCopy = False Then
                                                Exit For
                                            End If
                                            blnDragRight = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                            Return True
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception, such as an index error on copyStr or a missing tree node, is
                ' logged and returns False, and the list may then be partly filled.
                WriteLog(ex.ToString())
                If Show_Error = True Then
                    MsgBox(ex.ToString)
                End If
                Return False
            End Try
        End Function
#End Region

    End Class
End Namespace
