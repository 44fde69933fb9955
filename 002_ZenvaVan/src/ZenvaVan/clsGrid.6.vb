' Finds the rows of a DataTable that match a given row on a set of key columns. FindDups scans the
' later rows and calls IsDup to compare each pair.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraRichEdit

Namespace ZenvaVan
Partial Public Class clsGrid


    Private Function FindDups(ByVal tbl As DataTable, ByVal sourceNdx As Integer, ByVal keyColumns() As String) As DataRow()
        Dim dups As New ArrayList
        Try
            Dim sourceRow As DataRow = tbl.Rows(sourceNdx)
            Dim ndx As Integer
            ' Only rows after sourceNdx are checked. For example, with rows 0 to 4 and sourceNdx
            ' 2, only rows 3 and 4 are compared.
            For ndx = sourceNdx + 1 To tbl.Rows.Count - 1
                Dim targetRow As DataRow = tbl.Rows(ndx)
                If Me.IsDup(sourceRow, targetRow, keyColumns) Then
                    ' The source row goes in once, before its first match, so any non-empty result
                    ' starts with it.
                    If dups.Count.Equals(0) Then
                        dups.Add(sourceRow)
                    End If
                    dups.Add(targetRow)
                End If
            Next
        Catch ex As Exception
        End Try
        ' Returns an empty array when nothing matches, or a partial one if an exception stops the
        ' loop.
        Return dups.ToArray(GetType(DataRow))
    End Function

    Private Function IsDup(ByVal sourceRow As DataRow, ByVal targetRow As DataRow, ByVal keyColumns() As String) As Boolean
        Dim ret As Boolean = True
        Try
            For Each col As String In keyColumns
                ' Key names that are not in the table are skipped. If none exist, every pair
                ' counts as a duplicate.
                If sourceRow.Table.Columns.Contains(col) Then
                    ret = (ret AndAlso sourceRow(col).Equals(targetRow(col)))
                    If Not ret Then Exit For
                End If
            Next
        Catch ex As Exception
            ' A comparison error marks the pair as not duplicate.
            ret = False
        End Try
        Return ret
    End Function
End Class
End Namespace
