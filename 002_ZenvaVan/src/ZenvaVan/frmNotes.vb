' Shows and edits the notes of one file or folder, identified by the id passed to the constructor.
' On load, the user's rights set the OK button to one of two modes, or disable the form. In
' "&Save" mode the whole notes text can be edited. In "&Add" mode the existing notes are read-only
' and only a new entry can be appended. btnOk_Click stamps and appends the new entry, checks the
' length, and passes the result to SaveNotes. SaveNotes writes it to the database and mirrors it
' into the main window's grid and tree. The text-change handlers decide when the button is
' enabled.
Imports System.IO
Imports GalbeRio
Namespace ZenvaVan
Public Class frmNotes

    Public Sub New()
        Me.Visible = False
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' Field initializers run when the form is constructed, so every entry added from one instance
    ''' carries the time the form opened, not the time of the click.
    ''' </summary>
    Dim strDetail As String = Date.Now & ":" & vbCrLf
    Dim strflfdid As String
    Dim blnIsLinkFile As Boolean = False

    ''' <summary>
    ''' An id starting with "FL", in any case, makes SaveNotes write to the file table; any other id
    ''' is treated as a folder.
    ''' </summary>
    Public Sub New(ByVal strfilefolderid As String, ByVal SEID As String, ByVal Ownerid As String)
        Me.Visible = False
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        strflfdid = strfilefolderid
        OwnId = Ownerid
        Securityid = SEID
    End Sub

    Private Sub frmNotes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = GalbeRio.strDVTitleClient & " - " & "Document Notes..."

            ' The overwrite right is tested first, so a user holding both rights gets full edit
            ' mode.
            If FileFolderRight(Securityid, OwnId, RIGHT.OVERWRITEANDDELETE, Nothing, Nothing) Then
                btnOk.Text = "&Save"
            ElseIf FileFolderRight(Securityid, OwnId, RIGHT.PREVIEW, Nothing, Nothing) Then
                txtNotes.Properties.ReadOnly = True
                btnOk.Text = "&Add"
            Else
                pnlBottom.Enabled = False
                pnlNotes.Enabled = False
                pnlButton.Enabled = False
                btnOk.Enabled = False
            End If

            ' Runs after every branch, so the button starts disabled and only the edit handlers
            ' can enable it.
            btnOk.Enabled = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Dim Securityid As String
    Dim OwnId As String
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strOldNotes As String = txtNotes.Text
        Dim blnSaved As Boolean = False
        Try

            ' 4950 matches MaxLength on both memo edits. The length counted includes the stamp and
            ' separators added below. Over the limit, nothing is saved and a message is shown.
            Dim intNewLength As Integer = txtNotes.Text.Length
            ' Add mode counts the stamp even for an empty entry; Save mode counts it only when
            ' there is new text. For example, 4900 existing characters, a 22-character stamp and a
            ' 30-character entry give 4900 + 4 + 22 + 30 = 4956, which is rejected.
            If btnOk.Text = "&Add" OrElse txtAddNotes.Text <> "" Then
                If txtNotes.Text.Trim.Length = 0 Then
                    intNewLength = strDetail.Length + txtAddNotes.Text.Length
                Else
                    intNewLength += (vbCrLf & vbCrLf).Length + strDetail.Length + txtAddNotes.Text.Length
                End If
            End If
            If intNewLength > 4950 Then
                MessageBox.Show("The notes cannot be longer than 4950 characters.")
                Exit Sub
            End If
            If btnOk.Text = "&Add" Then
                If txtNotes.Text.Trim.Length = 0 Then
                    txtNotes.Text = strDetail & txtAddNotes.Text

                Else
                    txtNotes.Text = txtNotes.Text & vbCrLf & vbCrLf & strDetail & txtAddNotes.Text
                End If

                SaveNotes(txtNotes.Text)
                txtAddNotes.Text = ""
            ElseIf btnOk.Text = "&Save" Then

                ' Direct edits to txtNotes are kept, and the new entry, if any, is appended after
                ' them.
                If txtNotes.Text.Trim.Length = 0 Then
                    If txtAddNotes.Text <> "" Then
                        txtNotes.Text = strDetail & txtAddNotes.Text
                    End If
                Else
                    If txtAddNotes.Text <> "" Then
                        txtNotes.Text = txtNotes.Text & vbCrLf & vbCrLf & strDetail & txtAddNotes.Text
                    End If
                End If

                SaveNotes(txtNotes.Text)
                txtAddNotes.Text = ""
            End If
            blnSaved = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString) Else MessageBox.Show("The notes could not be saved.")
            ' Putting the earlier text back fires txtNotes_TextChanged, which leaves the button
            ' enabled so the user can retry.
            txtNotes.Text = strOldNotes
        Finally
            ' Runs after a completed save and undoes the enable fired by setting txtNotes.Text
            ' above. After an early exit or a failure the button is left enabled.
            If blnSaved Then btnOk.Enabled = False
        End Try
    End Sub
    ''' <summary>
    ''' Joins a transaction that is already open, and commits or rolls back only a transaction it
    ''' began itself. Notes are trimmed and single quotes doubled before being written.
    ''' </summary>
    Private Sub SaveNotes(ByVal strNotes As String)

        Dim blnIsTrans As Boolean
        Try
            If Not objDB.blnTran Then
                objDB.BeginTran()
                blnIsTrans = True
            End If
            If strflfdid.ToUpper.StartsWith("FL") Then
                objDB.cmdExecuteNonQuery("update container set notes='" & Replace(strNotes.Trim, "'", "''") & "' where fileid='" & Replace(strflfdid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                ' Rows whose linkto points at this file get the same notes, so linked entries stay
                ' in step.
                objDB.cmdExecuteNonQuery("update container set notes='" & Replace(strNotes.Trim, "'", "''") & "' where linkto='" & Replace(strflfdid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            Else
                objDB.cmdExecuteNonQuery("update folderstructure set notes='" & Replace(strNotes.Trim, "'", "''") & "' where folderid='" & Replace(strflfdid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            End If
            AddEvent(strflfdid, AuditEvent.DocumentNoteChanged, 2)
            Dim tlNode As DevExpress.XtraTreeList.Nodes.TreeListNode
            ' If the focused grid row is this item, its cell and the tree node with the same Path
            ' are updated. Otherwise, unless blnClickOnGrid is set, the tree's focused node
            ' receives the notes.
            If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "ID") = strflfdid Then
                objMain.gvActiveView.SetFocusedRowCellValue(objMain.gvActiveView.Columns("Notes"), strNotes.Trim)
                tlNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Path"))
                If tlNode IsNot Nothing Then
                    tlNode.Item("Notes") = strNotes.Trim
                End If
            ElseIf Not blnClickOnGrid Then
                objMain.trvExplorer.FocusedNode.Item("Notes") = strNotes.Trim
            End If

            If blnIsTrans Then
                objDB.CommitTran()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
            ' The failure is passed on to the caller.
            If blnIsTrans Then
                objDB.RollbackTran()
            End If
            Throw
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub txtAddNotes_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddNotes.EditValueChanged
        Try
            ' Clearing the entry disables the button again, but any change to txtNotes re-enables
            ' it.
            btnOk.Enabled = txtAddNotes.Text.Length > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Also fires when btnOk_Click assigns txtNotes.Text, which is why that method disables the
    ''' button again after a save.
    ''' </summary>
    Private Sub txtNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNotes.TextChanged
        Try
            btnOk.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
