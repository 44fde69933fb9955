' A dialog that lists mail attachments in a grid grouped by mail name, each with a check box, and
' returns the ticked ones. The caller must pass a DataTable to loadGrid before the form loads,
' because the Load handler configures columns by index and by name. After an OK result, the caller
' reads getAttachementList. The select-all, select-none and cell-change handlers keep the OK
' button enabled only while a row is ticked. Group rows have negative handles, and every loop
' walks them from -1 down to the value from GroupRowCount, visiting each group's child data rows.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Public Class frmSelectAttachement

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' The OK handler fills this with one string per ticked row, in the form EntryID;file
    ''' name;AttachmentID;StoreId. getAttachementList returns this same list object.
    ''' </summary>
    Dim AttachmentList As New ArrayList

    Function getAttachementList() As ArrayList

        Return AttachmentList

    End Function

    Dim repositoryCheckBox As New RepositoryItemCheckEdit

    Private Sub frmSelectAttachement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            repositoryCheckBox.CheckStyle = CType(-2, CheckStyles)
            ' The check editor stores the strings "True" and "False" in the cell. CBool converts
            ' them back when the handlers read the Selected column.
            repositoryCheckBox.ValueChecked = "True"
            repositoryCheckBox.ValueUnchecked = "False"
            repositoryCheckBox.NullStyle = CType(0, StyleIndeterminate)

            ' These indexes follow the DataTable's column order. Reordering its columns changes
            ' which column gets the check box and which are hidden.
            GridView1.Columns(0).ColumnEdit = repositoryCheckBox
            GridView1.Columns(0).Tag = repositoryCheckBox.ValueChecked
            GridView1.Columns(2).Visible = False
            GridView1.Columns(3).Visible = False
            GridView1.Columns(4).Visible = False
            ' Grouping at level 0 gives one group row per mail. Expanding all groups makes every
            ' attachment row visible.
            GridView1.Columns("Mail Name").GroupIndex = 0
            GridView1.ExpandAllGroups()
            GridView1.BestFitColumns()
            GridView1.Columns("Attachment Name").OptionsColumn.AllowEdit = True
            GridView1.Columns("StoreId").Visible = False
            GridView1.Columns("FileExtension").Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Sub loadGrid(ByVal dt As DataTable)
        Try
            GridControl1.DataSource = dt
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSelectOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectOK.Click
        Dim AttachementListOr As New System.Collections.ArrayList()
        Dim i, rowindex, j As Integer
        Dim a As String
        Dim x As Integer = 1
        Try
            ' With no groups, GroupRowCount gives 0 and the loop does not run. The list stays
            ' empty, but the dialog still returns OK.
            For i = -1 To GroupRowCount() Step -1
                For j = 0 To GridView1.GetChildRowCount(i) - 1 Step 1
                    rowindex = GridView1.GetChildRowHandle(i, j)
                    If CBool(GridView1.GetRowCellValue(rowindex, "Selected")) Then
                        a = GridView1.GetRowCellValue(rowindex, "Attachment Name").ToString + GridView1.GetRowCellValue(rowindex, "FileExtension").ToString
                        ' x is shared by all rows and suffixes stack. With "a.pdf" and "a_1.pdf"
                        ' taken and x = 1, another "a.pdf" becomes "a_1_2.pdf". Names are compared
                        ' ignoring case, so "A.pdf" after "a.pdf" is given a suffix.
                        Do While True
                            If Not AttachementListOr.Contains(a.ToLowerInvariant()) Then
                                AttachementListOr.Add(a.ToLowerInvariant())
                                Exit Do
                            End If
                            a = System.IO.Path.GetFileNameWithoutExtension(a) & "_" & x & System.IO.Path.GetExtension(a)
                            x = x + 1
                        Loop

                        ' The stored name keeps its original case. Only the lower-cased copy in
                        ' AttachementListOr is used for the duplicate check.
                        AttachmentList.Add(GridView1.GetRowCellValue(rowindex, "EntryID").ToString + ";" + a + ";" + GridView1.GetRowCellValue(rowindex, "AttachmentID").ToString + ";" + GridView1.GetRowCellValue(rowindex, "StoreId").ToString)
                    End If
                Next
            Next
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Returns the handle of the last group row. Handles run -1, -2 and so on, so with three groups
    ''' i stops at -4 and -3 is returned. With no columns, no groups or an error, it returns 0.
    ''' </summary>
    Function GroupRowCount() As Int32

        Dim i As Integer = -1

        Try
            If GridView1.Columns.Count > 0 Then
                Do While GridView1.IsValidRowHandle(i)
                    i = i - 1
                Loop
                Return i + 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Private Sub cmdSelectCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        Dim i, rowindex, j As Integer
        Try
            For i = -1 To GroupRowCount() Step -1
                For j = 0 To GridView1.GetChildRowCount(i) - 1 Step 1
                    rowindex = GridView1.GetChildRowHandle(i, j)
                    GridView1.SetRowCellValue(rowindex, "Selected", True)
                Next
            Next
            cmdSelectOK.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectNone.Click
        Dim i, rowindex, j As Integer
        Try
            For i = -1 To GroupRowCount() Step -1
                For j = 0 To GridView1.GetChildRowCount(i) - 1 Step 1
                    rowindex = GridView1.GetChildRowHandle(i, j)
                    GridView1.SetRowCellValue(rowindex, "Selected", False)
                Next
            Next
            cmdSelectOK.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The edited cell still holds its old value while this event runs. So the loop skips the
    ''' edited row, and e.Value stands in for it. Edits to the Attachment Name column leave the OK
    ''' button unchanged.
    ''' </summary>
    Private Sub GridView1_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles GridView1.CellValueChanging
        Dim tickedrCount As Boolean
        Dim i As Integer
        Try
            tickedrCount = False
            If e.Column.Caption = "Attachment Name" Then
                Exit Sub
            End If
            For i = 0 To GridView1.RowCount - 1
                If i <> e.RowHandle Then
                    tickedrCount = tickedrCount Or CBool(GridView1.GetRowCellValue(i, "Selected"))
                End If
            Next
            tickedrCount = tickedrCount Or CBool(e.Value)
            cmdSelectOK.Enabled = tickedrCount
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Main.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
