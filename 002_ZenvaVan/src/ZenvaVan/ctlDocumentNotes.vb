' Shows a file or folder's notes in a text box and lets the user open them in a larger frmNotes
' dialog, either from the show button or by double-clicking the box. The notes are stored in
' _Notes, and the Notes property keeps txtNotes in step with it. Opening the dialog needs a bound
' FileFolderId and a passing preview-right check against SecurityID and OWNERID. The close button
' behaves differently depending on IsMainForm, and it raises ControlClosed only when the panel
' really closes.
Imports DevExpress.XtraEditors
Imports GalbeRio
Namespace ZenvaVan
Public Class ctlDocumentNotes
    Public Event ControlClosed()
    Public Event NoteChanged()
    Private Declare Function HideCaret Lib "user32" (ByVal hwnd As IntPtr) As Long
    Private _EnableEditButton As Boolean = True
    Private _IsMainForm As Boolean = False
    ''' <summary>
    ''' "-1" means no file or folder is bound, and ShowNotes returns at once while it holds this
    ''' value.
    ''' </summary>
    Private _FileFolderId As String = "-1"
    Private _Notes As String = ""
    Private _SecurityID As String
    Private _OwnerID As String

    Property EnableEditButton() As Boolean
        Get
            Return _EnableEditButton
        End Get
        Set(ByVal value As Boolean)
            _EnableEditButton = value
            ' Keeps the show button's enabled state the same as the flag.
            cmdNoteShow.Enabled = value
        End Set
    End Property
    Property IsMainForm() As Boolean
        Get
            Return _IsMainForm
        End Get
        Set(ByVal value As Boolean)
            _IsMainForm = value
        End Set
    End Property
    Property FileFolderId() As String
        Get
            Return _FileFolderId
        End Get
        Set(ByVal value As String)
            _FileFolderId = value
        End Set
    End Property
    Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal value As String)
            _Notes = value
            ' Writes through to txtNotes so the displayed text always matches the stored value,
            ' which is how ShowNotes refreshes the box after the dialog.
            txtNotes.Text = value
        End Set
    End Property
    Property SecurityID() As String
        Get
            Return _SecurityID
        End Get
        Set(ByVal value As String)
            _SecurityID = value
        End Set
    End Property
    Property OWNERID() As String
        Get
            Return _OwnerID
        End Get
        Set(ByVal value As String)
            _OwnerID = value
        End Set
    End Property
    ''' <summary>
    ''' Searches only the editor's direct child controls and returns the first TextBox found, or
    ''' Nothing if there is none.
    ''' </summary>
    Private Function GetInnerTextBox(ByVal editor As BaseEdit) As System.Windows.Forms.TextBox
        Try
            Dim ctrl As System.Windows.Forms.Control
            For Each ctrl In editor.Controls
                If TypeOf ctrl Is System.Windows.Forms.TextBox Then
                    Return DirectCast(ctrl, TextBox)
                End If
            Next
            Return Nothing
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    Private Sub txtNotes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.GotFocus
        Try
            ' Hides the caret of the editor's inner text box so that no caret shows when txtNotes
            ' takes focus.
            HideCaret(GetInnerTextBox(txtNotes).Handle)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdDocumentNotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDocumentNotes.Click
        Try
            If IsMainForm Then
                ' On OK, unticks the main menu item, stores ShowNote as False, hides the main
                ' notes panel and has the main form lay out its right panel again; Cancel exits
                ' before ControlClosed is raised.
                If XtraMessageBox.Show(Message("A134"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    objMain.mnuChkNote.Checked = False
                    editXml("ShowNote", "False", False)
                    objMain.pnlNotes.Visible = False
                    objMain.SetRightPanel()
                Else
                    Exit Sub
                End If
            Else
                Me.Visible = False
            End If
            ' Raised only when the panel is actually closed.
            RaiseEvent ControlClosed()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    Private Sub ShowNotes()
        Try
            If FileFolderId = "-1" Then Return
            ' Without preview rights the user sees a warning and no dialog opens, so Notes stays
            ' unchanged.
            If Not FileFolderRight(SecurityID, OWNERID, SQLModule.RIGHT.PREVIEW, Nothing, Nothing) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim frm As New frmNotes
            frm.txtNotes.Text = Notes
            frm.ShowDialog()
            ' Copies the dialog text back through Notes, which also updates txtNotes; NoteChanged
            ' is raised after every dialog close, whether or not the text changed.
            Notes = frm.txtNotes.Text
            frm.Dispose()
            RaiseEvent NoteChanged()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdNoteShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNoteShow.Click
        Try
            ShowNotes()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub txtNotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.DoubleClick
        Try
            ShowNotes()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
