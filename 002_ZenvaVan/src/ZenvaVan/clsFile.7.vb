' Deletes the items the user has selected, taken either from the rows selected in the active grid
' view or from the focused explorer tree node, and chooses the route by the tag of the focused
' node's root. For search results and "DV" roots, it collects keys and names into two parallel
' lists and marks each key "F" in the shared htSelectedRow table. It then passes the lists to
' DeleteFileFolder and afterwards removes from the active table only the keys whose entry then
' reads "T". For "LC" and "WF" roots, it joins paths into one string, each followed by Chr(0), and
' sends that string to SHFileOperation.MoveToRecycleBin before refreshing the tree and tab page.
' Exceptions are written with WriteLog and reported as False.
Imports System.Data.SqlClient
Imports GdPicture
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Data.Sql
Imports System.Timers
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraVerticalGrid
Imports GalbeRio
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports System.Management
Imports System.DirectoryServices
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports VSPDFEditorX
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports System.Net.Mail
Imports System.Data.DataTableExtensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports DevExpress.XtraVerticalGrid.Rows
Imports DevExpress.XtraPrinting.Preview
Imports Shell32
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports WF = Microsoft.Office.Interop.Outlook
Imports System.Reflection.Assembly
Imports Microsoft.SqlServer.Management.Common

Namespace ZenvaVan
Partial Public Class clsFile

#Region "Delete File"

    ''' <summary>
    ''' Returns True when the work finishes or no rows are selected, and False only when an
    ''' exception is caught. When blnFrmSearch is True, the search branch runs whatever tree root is
    ''' focused.
    ''' </summary>
    Public Function Delete(Optional ByVal blnFrmSearch As Boolean = False) As Boolean

        Try
            Dim strData As String
            Dim strFolder As String
            Dim strPath As String
            ' Chr(0) ends each path in strData, the list given to MoveToRecycleBin, while Chr(64)
            ' joins paths in strFolder and strPath with the newest path first.
            Dim seperator As Char = Chr(0)
            Dim seperator1 As Char = Chr(64)
            Dim intloop As Int16
            Dim intLoop1 As Int16
            Dim intLoop2 As Int16
            Dim intLoop3 As Int16
            Dim intLoop4 As Int16
            Dim intLoop5 As Int16
            Dim alSelectedItems As New ArrayList
            Dim alSelectedItemsName As New ArrayList

            Dim intRow() As Integer
            Dim FnCNode As TreeListNode
            ' blnDeleteFailed is read after DeleteFileFolder to decide whether to refresh, so
            ' resetting it here keeps an earlier failure from blocking this call's refresh.
            blnDeleteFailed = False

            If blnFrmSearch Then

                ' Clearing first keeps keys from an earlier deletion out of this one, because the
                ' later loop reads the "T"/"F" marks by key.
                htSelectedRow.Clear()

                ' If the selection did not come from the grid, this branch collects nothing,
                ' deletes nothing and still returns True.
                If blnClickOnGrid Then

                    intRow = objMain.gvActiveView.GetSelectedRows

                    If intRow Is Nothing Then
                        Return True
                    End If

                    For intloop = 0 To intRow.Length - 1
                        ' Len gives an integer that is read as a Boolean, so rows with an empty ID
                        ' are skipped; for example, ID "" gives 0, which is False.
                        If Len(objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("ID")).ToString) Then

                            ' Rows whose ID is "DR" are keyed by their Path and all others by
                            ' their ID. Each key starts as "F", and its Name goes into
                            ' alSelectedItemsName at the same index as the key.
                            If objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("ID")).ToString = "DR" Then

                                alSelectedItems.Add(objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("Path")).ToString)
                                htSelectedRow.Add(objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("Path")).ToString, "F")
                            Else
                                alSelectedItems.Add(objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("ID")).ToString)
                                htSelectedRow.Add(objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("ID")).ToString, "F")
                            End If

                            alSelectedItemsName.Add(objMain.gvActiveView.GetRowCellValue(intRow(intloop), objMain.gvActiveView.Columns("Name")).ToString)

                        End If
                    Next
                End If

                ' The Count is read as a Boolean, so DeleteFileFolder runs only when at least one
                ' key was collected.
                If alSelectedItems.Count Then
                    DeleteFileFolder(alSelectedItems, alSelectedItemsName, True)
                End If

                If blnClickOnGrid Then
                    If Not htSelectedRow Is Nothing Then

                        ' Only keys marked "T" after DeleteFileFolder are passed to
                        ' ActiveTable_Remove, so rows still marked "F" stay in the grid.
                        For intLoop3 = 0 To alSelectedItems.Count - 1
                            If htSelectedRow(alSelectedItems(intLoop3)) = "T" Then
                                ActiveTable_Remove(alSelectedItems(intLoop3))
                            End If
                        Next
                    End If
                End If
                Return True
            End If

            ' Any root tag other than DV, LC or WF matches no case and falls through to return
            ' True.
            Select Case objMain.trvExplorer.FocusedNode.RootNode.Tag

                Case "DV"
                    htSelectedRow.Clear()

                    If blnClickOnGrid Then
                        ' FnCNode is the node focused again after deletion: the focused node
                        ' itself when grid rows are deleted, and its parent when the focused tree
                        ' node is deleted, because that node goes away.
                        FnCNode = objMain.trvExplorer.FocusedNode
                        intRow = objMain.gvActiveView.GetSelectedRows
                        If intRow Is Nothing Then
                            Return True
                        End If
                        For intLoop4 = 0 To intRow.Length - 1
                            If Len(objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("ID")).ToString) Then

                                If objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("ID")).ToString = "DR" Then

                                    alSelectedItems.Add(objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("Path")).ToString)
                                    htSelectedRow.Add(objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("Path")).ToString, "F")
                                Else
                                    alSelectedItems.Add(objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("ID")).ToString)

                                    htSelectedRow.Add(objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("ID")).ToString, "F")
                                End If
                                alSelectedItemsName.Add(objMain.gvActiveView.GetRowCellValue(intRow(intLoop4), objMain.gvActiveView.Columns("Name")).ToString)
                            End If
                        Next
                    Else
                        FnCNode = objMain.trvExplorer.FocusedNode.ParentNode
                        ' The tag is trimmed for the "DR" test but used untrimmed as the key in
                        ' the Else branch.
                        If objMain.trvExplorer.FocusedNode.Tag.trim() = "DR" Then
                            alSelectedItems.Add(objMain.trvExplorer.FocusedNode.Item("Path"))
                            htSelectedRow.Add(objMain.trvExplorer.FocusedNode.Item("Path"), "F")
                        Else

                            alSelectedItems.Add(objMain.trvExplorer.FocusedNode.Tag)
                            htSelectedRow.Add(objMain.trvExplorer.FocusedNode.Tag, "F")
                        End If

                        ' Item(0) is the node's first column, used as the item name.
                        alSelectedItemsName.Add(objMain.trvExplorer.FocusedNode.Item(0))
                    End If

                    If alSelectedItems.Count Then
                        DeleteFileFolder(alSelectedItems, alSelectedItemsName, True)
                    End If

                    ' The tree is refocused and refreshed only while blnDeleteFailed is still
                    ' False, and the tab page is refilled unless the selected tab is tagged
                    ' "<Search>".
                    If blnDeleteFailed = False Then

                        objMain.trvExplorer.SetFocusedNode(FnCNode)
                        objMain.RefreshTree(objMain.trvExplorer.FocusedNode)

                        If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                            objMain.FillTabPage()
                        End If
                    End If

                    If blnClickOnGrid Then

                        If Not htSelectedRow Is Nothing Then

                            For intLoop5 = 0 To alSelectedItems.Count - 1
                                If htSelectedRow(alSelectedItems(intLoop5)) = "T" Then
                                    ActiveTable_Remove(alSelectedItems(intLoop5))
                                End If
                            Next
                        End If
                    End If

                Case "LC"

                    If blnClickOnGrid Then
                        intRow = objMain.gvActiveView.GetSelectedRows

                        If intRow Is Nothing Then
                            Return True
                        End If

                        For intLoop1 = 0 To intRow.Length - 1

                            ' Rows whose Path is DBNull add nothing to either string.
                            If objMain.gvActiveView.GetRowCellValue(intRow(intLoop1), objMain.gvActiveView.Columns("Path")) IsNot DBNull.Value Then

                                ' Example: paths A then B give strData "A" & Chr(0) & "B" &
                                ' Chr(0), and strFolder "B@A@", because strFolder starts as
                                ' Nothing and each new path is put in front.
                                strData = strData & objMain.gvActiveView.GetRowCellValue(intRow(intLoop1), objMain.gvActiveView.Columns("Path")) & seperator
                                strFolder = objMain.gvActiveView.GetRowCellValue(intRow(intLoop1), objMain.gvActiveView.Columns("Path")) & seperator1 & strFolder

                            End If
                        Next

                    Else
                        strData = objMain.trvExplorer.FocusedNode.Item("Path").ToString & seperator
                        strFolder = objMain.trvExplorer.FocusedNode.Item("Path")

                    End If

                    ' Tabs are closed and the tree and page refreshed only when MoveToRecycleBin
                    ' returns True; strFolder is trimmed before it goes to CloseTabLocalComputer.
                    If SHFileOperation.MoveToRecycleBin(strData) Then
                        objMain.CloseTabLocalComputer(strFolder.Trim)
                        RefreshLocalComputer(objMain.trvExplorer.FocusedNode)
                        objMain.FillTabPage()
                    End If

                Case "WF"

                    ' WF items are deleted only when the focused node's Notes value is 0;
                    ' otherwise nothing happens and True is returned.
                    If objMain.trvExplorer.FocusedNode.Item("Notes") = 0 Then

                        If blnClickOnGrid Then
                            intRow = objMain.gvActiveView.GetSelectedRows

                            If intRow Is Nothing Then
                                Return True
                            End If

                            For intLoop2 = 0 To intRow.Length - 1

                                If objMain.gvActiveView.GetRowCellValue(intRow(intLoop2), objMain.gvActiveView.Columns("Path")) IsNot DBNull.Value Then

                                    ' strData is built the same way as in the LC case, with each
                                    ' path followed by Chr(0).
                                    strData = strData & objMain.gvActiveView.GetRowCellValue(intRow(intLoop2), objMain.gvActiveView.Columns("Path")) & seperator
                                    strPath = objMain.gvActiveView.GetRowCellValue(intRow(intLoop2), objMain.gvActiveView.Columns("Path")) & seperator1 & strPath

                                End If
                            Next

                        Else
                            strData = objMain.trvExplorer.FocusedNode.Item("Path").ToString & seperator
                            strPath = objMain.trvExplorer.FocusedNode.Item("Path")

                        End If

                        If SHFileOperation.MoveToRecycleBin(strData) Then
                            ' Unlike the LC case, this refreshes the parent of the focused node
                            ' and closes no tabs.
                            RefreshLocalComputer(objMain.trvExplorer.FocusedNode.ParentNode)
                            objMain.FillTabPage()
                        End If

                    End If

            End Select

            Return True

        Catch ex As Exception
            ' Any exception, such as a missing grid column or no focused node, is logged and
            ' turned into a False result.
            WriteLog(ex.ToString)
            Return False
        End Try

    End Function

#End Region

End Class
End Namespace
