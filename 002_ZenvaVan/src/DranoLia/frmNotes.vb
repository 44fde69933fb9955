' Lets the user edit the notes of the row focused in objMain.gvActiveView, or append a
' time-stamped entry to them, and writes the result to the container table. The Save click builds
' the final text and checks it against the 4950-character limit. It then hands the text to
' SaveNotes, which runs the updates inside a transaction and copies the trimmed text into the grid
' cell. The two text boxes' change events switch Save on, and the click handler's Finally switches
' it back off.
Namespace DranoLia
Public Class frmNotes
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The stamp is captured once, when the form is constructed, so every entry appended during one
    ''' form's life carries that same time.
    ''' </summary>
    Dim strDetail As String = Date.Now & ":" & vbNewLine

    Public Sub New()
        MyBase.New()

        Me.Visible = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub frmNotes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' btnOk_Click compares the caption with "&Save" and "&Add", so changing this text
            ' changes whether anything is saved.
            Me.Text = strDVTitle + " - Document Notes..."
            Me.btnOk.Text = "&Save"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Kept so the Catch can put the box back after a failed save, because an append has
        ' already replaced its text by then.
        Dim strOldNotes As String = txtNotes.Text
        Dim blnFailed As Boolean
        Try

            ' 4950 is the MaxLength of both boxes. The new text is built once, stamp and blank line
            ' included; over the limit, nothing is saved, a message is shown and Save stays on.
            Dim blnAppend As Boolean = Me.btnOk.Text = "&Add" OrElse txtAddNotes.Text <> ""
            Dim strNewNotes As String = txtNotes.Text
            ' With existing "A" and added "B", the result is "A", a blank line, then the stamp
            ' followed by "B". With an empty or blank main box, it is just the stamp followed by
            ' "B".
            If blnAppend Then strNewNotes = If(txtNotes.Text.Trim.Length = 0, strDetail & txtAddNotes.Text, txtNotes.Text & vbNewLine & vbNewLine & strDetail & txtAddNotes.Text)
            If strNewNotes.Length > 4950 Then
                XtraMessageBox.Show("The notes cannot be longer than 4950 characters.", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                blnFailed = True
                Exit Sub
            End If
            ' Any other caption skips saving and leaves the add box untouched.
            If Me.btnOk.Text = "&Add" OrElse Me.btnOk.Text = "&Save" Then
                If blnAppend Then txtNotes.Text = strNewNotes
                SaveNotes(txtNotes.Text)
                Me.txtAddNotes.Text = ""
            End If
        Catch ex As Exception
            blnFailed = True
            Me.txtNotes.Text = strOldNotes
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString) Else MessageBox.Show("The notes could not be saved.")
        Finally
            ' Setting txtNotes.Text above fires TextChanged, which turns Save back on, so it is
            ' turned off here last unless an error occurred or the notes were too long.
            Me.btnOk.Enabled = blnFailed
        End Try
    End Sub

    Private Sub SaveNotes(ByVal strNotes As String)
        Dim FlgFromTran As Boolean
        Try
            ' The transaction is committed or rolled back here only if it was opened here; an
            ' outer transaction stays with its owner.
            If Not objDB.blnTran Then objDB.BeginTran() : FlgFromTran = True
            ' When LinkTo is null, the key is the row's own ID; otherwise it is its LinkTo value.
            ' Either way, the notes go to the row with that fileid and to every row linking to it,
            ' and indexflg is reset only on the fileid row.
            If IsDBNull(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("LinkTo"))) Then
                objDB.cmdExecuteNonQuery("update container set notes='" + Replace(strNotes.Trim, "'", "''") + "' where fileid='" & SqlLiteralText(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID")) & "'", Nothing, Nothing)
                objDB.cmdExecuteNonQuery("update container set notes='" + Replace(strNotes.Trim, "'", "''") + "' where linkto='" & SqlLiteralText(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID")) & "'", Nothing, Nothing)
                objDB.cmdExecuteNonQuery("update container set indexflg='N' where fileid='" & SqlLiteralText(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID")) & "'", Nothing, Nothing)
            Else
                objDB.cmdExecuteNonQuery("update container set notes='" + Replace(strNotes.Trim, "'", "''") + "' where fileid='" & SqlLiteralText(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "LinkTo")) & "'", Nothing, Nothing)
                objDB.cmdExecuteNonQuery("update container set notes='" + Replace(strNotes.Trim, "'", "''") + "' where linkto='" & SqlLiteralText(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "LinkTo")) & "'", Nothing, Nothing)
                objDB.cmdExecuteNonQuery("update container set indexflg='N' where fileid='" & SqlLiteralText(objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "LinkTo")) & "'", Nothing, Nothing)
            End If
            ' The grid cell gets the same trimmed text that was stored, so the view matches the
            ' table without a reload.
            objMain.gvActiveView.SetFocusedRowCellValue(objMain.gvActiveView.Columns("Notes"), strNotes.Trim)
            If FlgFromTran Then objDB.CommitTran()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
            If FlgFromTran Then objDB.RollbackTran()
            ' Rethrown so btnOk_Click restores the old text and leaves Save enabled.
            Throw
        End Try
    End Sub

    Private Function SqlLiteralText(ByVal value As Object) As String
        ' Doubles single quotes for use inside a quoted SQL literal, so O'Neil becomes O''Neil.
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub txtAddNotes_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddNotes.EditValueChanged
        Try
            btnOk.Enabled = txtAddNotes.Text.Length > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub txtNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        Try
            ' Programmatic changes, such as an append, fire this handler too.
            btnOk.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
