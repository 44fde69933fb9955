' Gathers the focused tree node or the selected grid rows, checks the user's rights on each item,
' and records the allowed paths for a later cut, copy or drag. FileCutOrCopy reads and writes
' shared module state. blnClickOnGrid picks the source of the selection, and blnDragOrCopy chooses
' between arrDragDropList and arrCutCopyList. blnFlagDragCopy and strCutorCopy pick which right is
' demanded, and blnDragRight is raised when a drag must be refused. The code takes one of three
' paths: a search tab, a root tagged "LC" that puts plain paths on the system clipboard as a file
' drop, or a root tagged "DV" that checks rights with each item's own security and owner IDs.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.Data
Imports System.Collections
Imports System.Runtime.InteropServices
Imports DevExpress.XtraPrinting
Imports System.Management
Imports GalbeRio.ModMain


Namespace ZenvaVan
Partial Public Class clsFile

    ''' <summary>
    ''' here the file copy and Cut 
    ''' </summary>
    Public Shared Function FileCutOrCopy(ByVal focNode As DevExpress.XtraTreeList.Nodes.TreeListNode, Optional ByVal blnLC As Boolean = False) As Boolean
        Dim SelectionArray As Array
        Dim fileCopyingSuccess As Boolean
        Dim strFilename As String
        Dim dataToClipboard As New DataObject
        Dim strsearchFilename As String
        ' Set to False by any item that fails its rights check, so one warning can be shown after
        ' the loop instead of one per item.
        fileCopyingSuccess = True

        Try

            Dim CurrentRight As RIGHT
            ' An export right is demanded instead of a read right when the caller passes blnLC;
            ' cut and move operations always demand OVERWRITEANDDELETE instead.
            If blnLC Then
                CurrentRight = RIGHT.EXPORT
            Else
                CurrentRight = RIGHT.READ

            End If

            'Get array of selected rows to copy
            If blnClickOnGrid = False Then
                ' Without a grid click the selection is the focused tree node alone, so the loops
                ' below run exactly once.
                Dim arr(0) As String
                arr(0) = focNode("Path")
                SelectionArray = arr

            Else
                ' GetSelectedRows returns row handles, not data; each handle is later turned into
                ' ID and Path cell values.
                SelectionArray = objMain.gvActiveView.GetSelectedRows

            End If


            ' No rows selected?
            If SelectionArray Is Nothing Then Return True
            ' For a cut or copy the clipboard is replaced with an empty DataObject, so nothing
            ' from an earlier operation is left to paste if no item passes; a drag leaves the
            ' clipboard untouched.
            If Not blnDragOrCopy Then
                Clipboard.SetDataObject(dataToClipboard)
            End If
            'If copying from search tab
            If objMain.tcmain.SelectedTabPage.Tag = "<Search>" Then
                ' Search results are checked against the shared strSecurityID and strOwnerId, not
                ' per-item IDs. The target list is rebuilt from scratch, so items from an earlier
                ' operation are dropped.
                copyStr(0) = Nothing
                If blnDragOrCopy Then
                    arrDragDropList = New ArrayList()
                Else
                    arrCutCopyList = New ArrayList()
                End If

                For CopyPath As Int16 = 0 To SelectionArray.Length - 1
                    If Not blnClickOnGrid Then
                        strsearchFilename = focNode(1)
                        ' The existence check uses only the last path segment; for
                        ' "C:\Docs\a.txt", LastIndexOf("\") is 7, so Substring(8) gives "a.txt". A
                        ' value with no backslash yields -1 and Substring(0) keeps the whole
                        ' string.
                        If IsFileFolderExist(strsearchFilename.ToString().Substring(strsearchFilename.LastIndexOf("\") + 1)) Then
                            If (InStr(strsearchFilename.ToString(), "\")) Then
                                strsearchFilename = strsearchFilename.ToString().Substring(strsearchFilename.LastIndexOf("\") + 1)
                            End If
                            ' A drag with blnFlagDragCopy set is treated as a copy needing
                            ' CurrentRight; otherwise it is a move needing OVERWRITEANDDELETE. The
                            ' empty inner branch can never be reached because blnFlagDragCopy is
                            ' already False there.
                            If blnDragOrCopy Then
                                If blnFlagDragCopy Then
                                    If FileFolderRight(strSecurityID, strOwnerId, CurrentRight, strsearchFilename) Then
                                        arrDragDropList.Add(focNode(1))
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                Else
                                    If blnFlagDragCopy Then
                                    Else
                                        If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strsearchFilename) Then
                                            arrDragDropList.Add(focNode(1))
                                        Else
                                            fileCopyingSuccess = False
                                        End If
                                    End If
                                End If
                            ElseIf strCutorCopy = "Copy" Then
                                ' Failed items are skipped rather than aborting the loop, so the
                                ' list ends up holding only the items that passed.
                                If FileFolderRight(strSecurityID, strOwnerId, CurrentRight, strsearchFilename) Then
                                    arrCutCopyList.Add(focNode(1))

                                Else
                                    fileCopyingSuccess = False
                                End If

                            ElseIf strCutorCopy = "Cut" Then
                                If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strsearchFilename) Then
                                    arrCutCopyList.Add(focNode(1))
                                Else
                                    fileCopyingSuccess = False
                                End If
                            End If
                        Else
                            ' A missing item stops the whole loop with message A44, and items
                            ' already added stay in the list. For a drag, blnDragRight is raised
                            ' to report that the drag cannot proceed.
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            If blnDragOrCopy = True Then
                                blnDragRight = True
                            End If
                            Exit For
                        End If
                    Else
                        ' In grid mode the ID column names the item for the existence and rights
                        ' checks, while the Path column is what gets stored in the list.
                        strsearchFilename = objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("ID")).ToString
                        ' Rows with an empty ID are skipped silently: they are neither added nor
                        ' counted as failures.
                        If strsearchFilename <> "" Then
                            If IsFileFolderExist(strsearchFilename) Then
                                If blnDragOrCopy Then
                                    
                                    If blnFlagDragCopy Then
                                        If FileFolderRight(strSecurityID, strOwnerId, CurrentRight, strsearchFilename) Then
                                            arrDragDropList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                        Else
                                            fileCopyingSuccess = False
                                        End If
                                    Else
                                        If blnFlagDragCopy Then
                                        Else
                                            If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strsearchFilename) Then
                                                arrDragDropList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                            Else
                                                fileCopyingSuccess = False
                                            End If
                                        End If
                                    End If
                                ElseIf strCutorCopy = "Copy" Then
                                    If FileFolderRight(strSecurityID, strOwnerId, CurrentRight, strsearchFilename) Then
                                        arrCutCopyList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                ElseIf strCutorCopy = "Cut" Then
                                    If FileFolderRight(strSecurityID, strOwnerId, RIGHT.OVERWRITEANDDELETE, strsearchFilename) Then
                                        arrCutCopyList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                End If
                            Else
                           
                                XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If blnDragOrCopy = True Then
                                    blnDragRight = True
                                End If
                                Exit For
                            End If

                        End If
                    End If
                Next
                ' The failure flag is reset after the warning so the value it carries into the
                ' Return is not left False.
                If fileCopyingSuccess = False Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    fileCopyingSuccess = True
                    If blnDragOrCopy = True Then
                        blnDragRight = True
                    End If
                End If
                ' True is returned even when some or all items were refused; False is reserved for
                ' exceptions.
                Return True
            End If

            ' The first two characters of the root node's Tag pick the branch, so a tag of "DVxyz"
            ' selects "DV".
            Dim AppName As String = Mid(focNode.RootNode.Tag, 1, 2)

            If AppName = "LC" Then

                Dim j As Integer
                ' LC items get no rights check or existence check; every non-null Path value is
                ' collected.
                If blnClickOnGrid = True Then
                    j = 0
                    For CopyPath As Integer = 0 To SelectionArray.Length - 1
                        ' Rows whose Path is DBNull are skipped, and j counts only kept rows, so
                        ' copyStr has no gaps.
                        If objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")) IsNot DBNull.Value Then
                            ' ReDim Preserve grows copyStr by one slot per kept row, keeping
                            ' earlier entries.
                            ReDim Preserve copyStr(j)

                            copyStr(j) = objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString()


                            j = j + 1
                        End If
                    Next


                Else
                    ' A single tree node replaces copyStr with a fresh one-element array holding
                    ' its path.
                    ReDim copyStr(0)
                    copyStr(0) = focNode("Path").ToString

                End If
                If Not blnDragOrCopy Then
                    ' Only for a cut or copy are the paths placed on the system clipboard as a
                    ' FileDrop, which other programs can paste. arrCutCopyList is then emptied, so
                    ' an earlier DV or search list is not pasted as well.
                    Clipboard.SetDataObject(New DataObject(DataFormats.FileDrop, copyStr))
                    arrCutCopyList.Clear()
                End If
                Return True

            ElseIf AppName = "DV" Then
                ' DV follows the same sequence as the search branch, but it reads the security ID
                ' and owner ID from each node or row instead of using the shared values.
                copyStr(0) = Nothing
                If blnDragOrCopy Then
                    arrDragDropList = New ArrayList()
                Else
                    arrCutCopyList = New ArrayList()
                End If
                ' SEID and Ownerid are declared inside the loop and are passed to FileFolderRight
                ' on each pass.
                For CopyPath As Int16 = 0 To SelectionArray.Length - 1
                    Dim SEID As String
                    Dim Ownerid As String
                    If Not blnClickOnGrid Then

                        strFilename = focNode(1)
                        ' The node's column 1 holds the path; only its last segment is checked and
                        ' used as the name for the rights calls.
                        If IsFileFolderExist(strFilename.ToString().Substring(strFilename.LastIndexOf("\") + 1)) Then
                            If (InStr(strFilename.ToString(), "\")) Then
                                strFilename = strFilename.ToString().Substring(strFilename.LastIndexOf("\") + 1)
                            End If
                            Try
                                ' The SEID and OWNERID columns are read from the tree's own
                                ' columns; an exception here is swallowed, and the rights check
                                ' still runs with whatever values SEID and Ownerid hold.
                                If focNode(objMain.trvExplorer.Columns("SEID")).ToString IsNot Nothing Then
                                    SEID = focNode(objMain.trvExplorer.Columns("SEID")).ToString
                                    Ownerid = focNode(objMain.trvExplorer.Columns("OWNERID")).ToString
                                Else
                                    SEID = Nothing
                                End If
                            Catch ex As Exception
                            End Try
                            ' Same choice as before: a drag-copy needs CurrentRight, a drag-move
                            ' needs OVERWRITEANDDELETE, and the empty inner branch is never taken.
                            If blnDragOrCopy Then
                                 
                                If blnFlagDragCopy Then
                                    If FileFolderRight(SEID, Ownerid, CurrentRight, strFilename) Then
                                        arrDragDropList.Add(focNode(1))
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                Else
                                    If blnFlagDragCopy Then
                                    Else
                                        If FileFolderRight(SEID, Ownerid, RIGHT.OVERWRITEANDDELETE, strFilename) Then
                                            arrDragDropList.Add(focNode(1))
                                        Else
                                            fileCopyingSuccess = False
                                        End If
                                    End If
                                End If
                            Else


                                ' When strCutorCopy is neither "Copy" nor "Cut", the item passes
                                ' its existence check but is neither added nor counted as a
                                ' failure.
                                If strCutorCopy = "Copy" Then
                                    If FileFolderRight(SEID, Ownerid, CurrentRight, strFilename) Then
                                        arrCutCopyList.Add(focNode(1))

                                    Else
                                        fileCopyingSuccess = False
                                    End If

                                ElseIf strCutorCopy = "Cut" Then
                                    If FileFolderRight(SEID, Ownerid, RIGHT.OVERWRITEANDDELETE, strFilename) Then
                                        arrCutCopyList.Add(focNode(1))
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                End If
                            End If
                        Else
                           
                            ' As in the search branch, a missing item ends the loop at once and
                            ' keeps whatever was already collected.
                            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            If blnDragOrCopy = True Then
                                blnDragRight = True
                            End If
                            Exit For
                        End If
                    Else
                        ' The row's ID names the item for both checks, and its Path is what goes
                        ' into the list.
                        strFilename = objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("ID")).ToString
                        Try
                            ' The security and owner IDs are read per row. If reading them throws,
                            ' both are cleared and the rights check runs without them.
                            If objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("SEID")) IsNot Nothing Then
                                SEID = objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("SEID"))
                                Ownerid = objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("OWNERID"))
                            Else
                                SEID = Nothing
                            End If
                        Catch ex As Exception
                            SEID = Nothing
                            Ownerid = Nothing
                        End Try
                        ' An empty ID skips the row without a message or failure, after its
                        ' security fields have already been read.
                        If strFilename <> "" Then
                            If IsFileFolderExist(strFilename) Then
                                If blnDragOrCopy Then

                                    If blnFlagDragCopy Then
                                        If FileFolderRight(SEID, Ownerid, CurrentRight, strFilename) Then
                                            arrDragDropList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                        Else
                                            fileCopyingSuccess = False
                                        End If
                                    Else
                                        If blnFlagDragCopy Then
                                        Else
                                            If FileFolderRight(SEID, Ownerid, RIGHT.OVERWRITEANDDELETE, strFilename) Then
                                                arrDragDropList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                            Else
                                                fileCopyingSuccess = False
                                            End If
                                        End If
                                    End If
                                ElseIf strCutorCopy = "Copy" Then
                                    If FileFolderRight(SEID, Ownerid, CurrentRight, strFilename) Then
                                        arrCutCopyList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                ElseIf strCutorCopy = "Cut" Then
                                    If FileFolderRight(SEID, Ownerid, RIGHT.OVERWRITEANDDELETE, strFilename) Then
                                        arrCutCopyList.Add(objMain.gvActiveView.GetRowCellValue(SelectionArray(CopyPath), objMain.gvActiveView.Columns("Path")).ToString())
                                    Else
                                        fileCopyingSuccess = False
                                    End If
                                End If
                            Else
                               
                                XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                If blnDragOrCopy = True Then
                                    blnDragRight = True
                                End If
                                Exit For
                            End If

                        End If
                    End If
                Next
                ' One combined warning, A49, covers every refused item in this DV pass.
                If fileCopyingSuccess = False Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    fileCopyingSuccess = True
                    If blnDragOrCopy = True Then
                        blnDragRight = True
                    End If
                End If
                ' Roots whose prefix is neither "LC" nor "DV" skip both branches and reach the end
                ' of the function, which then returns the Boolean default False.
                Return True
            End If

        Catch ex As Exception
            ' Any exception, such as a missing column or a null cell value hit by ToString, lands
            ' here. The full exception text is logged, and it is also shown to the user when
            ' show_error is set.
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
            ' False tells the caller the operation did not complete; the lists may be partly
            ' filled at this point.
            Return False
        End Try
    End Function

End Class
End Namespace
