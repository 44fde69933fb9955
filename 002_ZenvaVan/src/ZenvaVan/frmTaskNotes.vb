' Shows the running note thread for one task and lets the current party add to it. On load the
' notes are fetched through a stored procedure and bound to the grid, with each note's text shown
' as a preview under its row. Sending saves the note, notifies the other side of the task, and
' reloads the grid. On closing, the main form's task list and tree are asked to update.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports GalbeRio

Namespace ZenvaVan
Public Class frmTaskNotes
    Dim strTaskId As String
    Dim chUserType, strUserOROwner As String
    Dim blnNewTaskFlag As Boolean
    Dim dtNotes As New DataTable
    Dim strOwner, strMember As String
    Dim flip As Boolean = True
    Private chStatus As Char
    Dim f As New Font(Appearance.Font, FontStyle.Bold)
    Public blnNewNotes As Boolean = False

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The task id, user type, name and status are stored before InitializeComponent, so they are
    ''' set by the time the Load handler reads them.
    ''' </summary>
    Sub New(ByVal taskid As String, ByVal usertype As Char, ByVal userORownerName As String, ByVal status As Char, Optional ByVal newTaskFlag As Boolean = False)
        strTaskId = taskid
        chUserType = usertype
        strUserOROwner = userORownerName
        blnNewTaskFlag = newTaskFlag
        chStatus = status
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmTaskNotes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = GalbeRio.strDVTitleClient & " - Task Notes"
            ' Note entry stays enabled only when the status is "C"; for any other status the box
            ' is disabled, so Send never becomes enabled either.
            If chStatus <> "C" Then
                txtNote.Enabled = False
            End If
            Call FillNotesEvents()
            txtNote.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs whether loading succeeded or failed, disposing the shared command object that
            ' the notes query used.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Passing "All" as 0 alongside the task id asks GETTASKNOTES for that task's notes, and the
    ''' result is bound as a fresh table each time.
    ''' </summary>
    Private Sub FillNotesEvents()
        Try
            Dim dtTaskNotes As New DataTable
            arrParam = New ArrayList
            arrValue = New ArrayList

            arrParam.Add("taskid")
            arrValue.Add(strTaskId)

            arrParam.Add("All")
            arrValue.Add(0)

            objDB.storeProcedureDataTable("GETTASKNOTES", dtTaskNotes, arrParam, arrValue, Nothing)

            gdNotes.DataSource = dtTaskNotes
            ' PopulateColumns rebuilds the column set from the new table, so every column setting
            ' below must follow it or it would be lost on each reload.
            gvNotes.PopulateColumns()
            gvNotes.PreviewFieldName = "note"
            gvNotes.Columns("usertype").VisibleIndex = -1
            ' Hiding usertype and note leaves usertype readable by RowStyle, while the note text
            ' appears only through the preview field set above.
            gvNotes.Columns("note").VisibleIndex = -1
            gvNotes.Columns("notetimestamp").Width = 130
            gvNotes.Columns("notetimestamp").OptionsColumn.FixedWidth = True
            gvNotes.Columns("notetimestamp").DisplayFormat.FormatString = "g"

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Try
            ' The limit is checked on trimmed text; for example, 260 characters after trimming is
            ' rejected with message A11 and nothing is saved.
            If txtNote.Text.Trim.Length > 255 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNote.Focus()
                Exit Sub
            Else
                arrParam = New ArrayList
                arrValue = New ArrayList
                Dim strUserId, strTitle As String

                arrParam.Add("taskid")
                arrParam.Add("note")
                arrParam.Add("usertype")
                arrValue.Add(strTaskId.Trim)
                arrValue.Add(txtNote.Text)
                arrValue.Add(chUserType)
                objDB.storeProcedureNonQuery("ADDTASKNOTE", arrParam, arrValue)

                ' Single quotes in the task id are doubled so the id fits inside the SQL string
                ' literal.
                strTitle = objDB.cmdExecuteScalar("select TASKTITLE from taskrouting where taskid='" & strTaskId.Replace("'", "''") & "'", False)
                ' A note from user type "M" notifies the task's ownerid as outgoing; any other
                ' type notifies the userid as incoming.
                If chUserType = "M" Then
                    strUserId = objDB.cmdExecuteScalar("select ownerid from taskrouting where taskid='" & strTaskId.Replace("'", "''") & "'", False)
                    CreateNotification(strTaskId, strUserId, strTitle, "", SystemNoficationType.NewNoteOut)
                Else
                    strUserId = objDB.cmdExecuteScalar("select userid from taskrouting where taskid='" & strTaskId.Replace("'", "''") & "'", False)
                    CreateNotification(strTaskId, strUserId, strTitle, "", SystemNoficationType.NewNoteIn)
                End If

                ' Public flag that the opener can read after the dialog closes to learn that at
                ' least one note was added.
                blnNewNotes = True
                FillNotesEvents()
                txtNote.Text = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub refreshDataSource()
        Try
            ' For each grid found on the main form's selected tab, a new clsTaskManipulation is
            ' created and told to refresh; the found control itself is not passed to it.
            For Each ctrl As Control In objMain.tcmain.SelectedTabPage.Controls
                If TypeOf (ctrl) Is DevExpress.XtraGrid.GridControl Then
                    Dim objTask As New clsTaskManipulation(Nothing, Nothing)
                    objTask.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtNote_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged
        Try
            ' Whitespace-only text counts as empty, so Send is enabled only when there is real
            ' content.
            If txtNote.Text.Trim.Length = 0 Then
                cmdSend.Enabled = False
            Else
                cmdSend.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmTaskNotes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If chUserType = "M" Then
                ' The refresh runs only when the focused task row's note flag for this user type
                ' is still DBNull; a set flag skips it.
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "USERNOTEFLAG") Is DBNull.Value Then
                    refreshDataSource()
                End If
            ElseIf chUserType = "O" Then
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") Is DBNull.Value Then
                    refreshDataSource()
                End If
            End If
            ' The main form's new-task timer handler is called directly, so its check runs now
            ' instead of waiting for the next tick.
            objMain.tmrCheckForNewTasks_Tick(Me, New System.EventArgs)
            objMain.trvTask.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes a modal form, which in turn raises the Closing handler
        ' above.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Dim sf As New StringFormat()

    Private Sub gvNotes_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvNotes.RowStyle
        ' Rows get a colour by author type "M", "O" or "S"; any other value keeps the grid's
        ' default appearance.
        If gvNotes.GetRowCellValue(e.RowHandle, "usertype") = "M" Then
            e.Appearance.BackColor = Color.LightGray
        ElseIf gvNotes.GetRowCellValue(e.RowHandle, "usertype") = "O" Then
            e.Appearance.BackColor = Color.LightBlue
        ElseIf gvNotes.GetRowCellValue(e.RowHandle, "usertype") = "S" Then
            e.Appearance.BackColor = Color.LightYellow
        End If
    End Sub
End Class
End Namespace
