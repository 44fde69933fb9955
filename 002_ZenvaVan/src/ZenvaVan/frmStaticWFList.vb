' Lists this user's watch folders for this computer in a DevExpress grid, hides internal columns
' and shows two boolean columns as Yes/No through BooleanFormatter. Load fills the shared DataSet,
' which Edit later searches by WFID. New and Edit open frmStaticWFSetting and then close this
' list. Delete removes the focused folder from the WATCHFOLDER table and the grid, then rebuilds
' the matching explorer tree node.
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Public Class frmStaticWFList

    ''' <summary>
    ''' Filled by Load; Edit looks up rows in its first table, so Edit depends on Load having
    ''' succeeded.
    ''' </summary>
    Private ds As DataSet

    Private Sub frmStaticWFList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)
            ds = New DataSet
            ' Doubling single quotes lets the user id and computer name sit inside SQL string
            ' literals; only rows with LOCAL_GLOBALWATCHFOLDER = 0 are kept, ordered by folder
            ' name.
            ds = objDB.cmdDataset("SELECT * FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = 0 AND USERID = '" & Replace(strUserId, "'", "''") & "' AND COMPUTERNAME = '" & Replace(strComputerName, "'", "''") & "' order by FOLDERNAME ")
            Me.gdSWF.DataSource = ds.Tables(0)
            ' Each column is looked up by name, so a column the query does not return throws here
            ' and the Catch skips all remaining setup.
            Me.gvSWF.Columns("WFID").Visible = False
            Me.gvSWF.Columns("LOCAL_GLOBALWATCHFOLDER").Visible = False
            Me.gvSWF.Columns("USERID").Visible = False
            Me.gvSWF.Columns("COMPUTERNAME").Visible = False
            Me.gvSWF.Columns("FOLDERNAME").Caption = "Folder Name"
            Me.gvSWF.Columns("FOLDERPATH").Caption = "Path"
            Me.gvSWF.Columns("KEEPORIGINALDATE").Caption = "Apply Original Date"
            Me.gvSWF.Columns("INCLUDESUBFOL").Caption = "Include sub folder"
            Me.gvSWF.Columns("PRESERVEFOL").Caption = "Preserve folder structure"
            Me.gvSWF.Columns("DELETEFROMSOURCE").Caption = "Delete from source"
            Me.gvSWF.Columns("LASTMODIFYDATETIME").Visible = False
            Me.gvSWF.Columns("WF_DELETED_MARKED").Visible = False
            Me.gvSWF.Columns("CHECKMINUTES").Visible = False
            Me.gvSWF.Columns("PRESERVEFOL").Visible = False
            Me.gvSWF.Columns("DESCRIPTION").Caption = "Description"
            Me.gvSWF.Columns("INCLUDESUBFOL").Visible = False
            Me.gvSWF.Columns("KEEPORIGINALOBJ").Visible = False

            ' Gives the column a plain text editor, so the value is shown as text through the
            ' custom DisplayFormat set below rather than by a boolean editor.
            Me.gvSWF.Columns("KEEPORIGINALDATE").ColumnEdit = Me.gvSWF.Columns("KEEPORIGINALDATE").View.GridControl.RepositoryItems.Add("TextEdit")
            gvSWF.Columns("KEEPORIGINALDATE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
            gvSWF.Columns("KEEPORIGINALDATE").DisplayFormat.Format = New BooleanFormatter("Yes", "No")

            Me.gvSWF.Columns("DELETEFROMSOURCE").ColumnEdit = Me.gvSWF.Columns("INCLUDESUBFOL").View.GridControl.RepositoryItems.Add("TextEdit")
            gvSWF.Columns("DELETEFROMSOURCE").DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
            gvSWF.Columns("DELETEFROMSOURCE").DisplayFormat.Format = New BooleanFormatter("Yes", "No")

            ' With no rows there is nothing to edit or delete; Delete repeats this check after
            ' removing the last row.
            If ds.Tables(0).Rows.Count = 0 Then
                Me.btnEdit.Enabled = False
                Me.btnDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Try
            ' Opens the setting form with False and no row, unlike Edit, which passes True and the
            ' selected DataRow.
            Dim ofrmWFSetting As New frmStaticWFSetting(False, Nothing)
            ofrmWFSetting.Focus()
            ofrmWFSetting.Show()
            ' The list closes once the setting form is shown; TopMost and BringToFront then keep
            ' that form in front.
            Me.Close()
            ofrmWFSetting.TopMost = True
            ofrmWFSetting.BringToFront()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If gvSWF.SelectedRowsCount > 0 Then
                ' Builds a filter from the focused row's WFID, e.g. WFID 7 gives "WFID =7"; only
                ' the first matching row is passed on.
                Dim aryWFFolder() As DataRow = ds.Tables(0).Select("WFID =" & gvSWF.GetRowCellValue(gvSWF.FocusedRowHandle, "WFID"))
                If aryWFFolder.Length > 0 Then
                    Dim ofrmWFSetting As New frmStaticWFSetting(True, aryWFFolder(0))
                    ofrmWFSetting.Show()
                    Me.Close()
                    ofrmWFSetting.TopMost = True
                    ofrmWFSetting.BringToFront()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try

            ' Yes is the default button, so pressing Enter confirms the delete.
            Dim ok As DialogResult = XtraMessageBox.Show(Message("A14") & " Folder?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If ok = Windows.Forms.DialogResult.Yes Then
                ' The key is read from the grid's first column of the focused row.
                objDB.cmdExecuteNonQuery("Delete from WATCHFOLDER where WFID = " & gvSWF.GetRowCellValue(gvSWF.FocusedRowHandle, gvSWF.Columns(0)), Nothing, Nothing, Nothing, Nothing)
                ' Removing the row from the grid keeps it in step with the table without reloading
                ' the query.
                gvSWF.DeleteRow(gvSWF.FocusedRowHandle)
                ' blnClickOnGrid chooses how the tree is refreshed: from the focused tree node
                ' when its tag is "SW", or, when the main grid's focused row is "Collect Folders",
                ' after focusing the tree node with that folder value. In both paths the node's
                ' children are cleared and refilled by FillWatchFolder.
                If Not blnClickOnGrid Then
                    Select Case objMain.trvExplorer.FocusedNode.Tag
                        Case "SW"
                            ' The wait cursor covers the refill and DefaultCursorSB restores it
                            ' afterwards.
                            WaitCursor()
                            Dim obj As New clsTree
                            objMain.trvExplorer.FocusedNode.Nodes.Clear()
                            obj.FillWatchFolder(objMain.trvExplorer.FocusedNode, 0)
                            DefaultCursorSB()
                    End Select
                Else
                    If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name") = "Collect Folders" Then
                        objMain.trvExplorer.FocusedNode = objMain.trvExplorer.FindNodeByFieldValue("Folder", "Collect Folders")
                        WaitCursor()
                        Dim obj As New clsTree
                        objMain.trvExplorer.FocusedNode.Nodes.Clear()
                        obj.FillWatchFolder(objMain.trvExplorer.FocusedNode, 0)
                        DefaultCursorSB()
                    End If
                End If
                ' Same rule as in Load: once the grid is empty, Edit and Delete are disabled.
                If Me.gvSWF.RowCount = 0 Then
                    Me.btnEdit.Enabled = False
                    Me.btnDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class

 ''' <summary>
 ''' Supplies both the format provider and the formatter, since GetFormat returns this same instance
 ''' for any requested type.
 ''' </summary>
 Class BooleanFormatter
        Implements IFormatProvider, ICustomFormatter
        Dim trueString, falseString As String
        Public Sub New(ByVal trueString As String, ByVal falseString As String)
            Me.trueString = trueString
            Me.falseString = falseString
        End Sub

        Public Function GetFormat(ByVal type As Type) As Object _
                                  Implements IFormatProvider.GetFormat
            Return Me
        End Function


        Public Function Format(ByVal formatString As String,
                               ByVal arg As Object,
                               ByVal formatProvider As IFormatProvider) _
                               As String Implements ICustomFormatter.Format
            ' Convert.ToBoolean maps the cell value, e.g. 1 or True gives trueString ("Yes" here)
            ' and 0 or False gives falseString; Nothing converts to False.
            Dim value As Boolean = Convert.ToBoolean(arg)

            If value = True Then
                Return trueString
            Else
                Return falseString
            End If
        End Function
    End Class
End Namespace
