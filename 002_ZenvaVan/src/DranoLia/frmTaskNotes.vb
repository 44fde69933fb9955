' Shows the notes of one task as a chat-style grid and lets the user add to them. On load the rows
' from GETTASKNOTES are rebuilt as pairs: an even header row holding the sender's name or "...",
' then an odd row holding the note text. The flip field, shared by the load and send handlers,
' decides whether a header shows a name. The row-height and custom-draw handlers depend on that
' even/odd layout. Sending stores the note with ADDTASKNOTE and appends a new pair locally, and
' closing asks the main form to refresh its task views.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Namespace DranoLia
Public Class frmTaskNotes
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' usertype "O" marks the current user as the task owner; any other value makes strUserName the
    ''' member. userORownerName is the other party. The fields are set before InitializeComponent so
    ''' that Load can read them.
    ''' </summary>
    Public Sub New(ByVal taskid As String, ByVal usertype As Char, ByVal userORownerName As String, ByVal status As Char, Optional ByVal newTaskFlag As Boolean = False)
        MyBase.New()

        strTaskId = taskid
        chUserType = usertype
        strUserOROwner = userORownerName
        blnNewTaskFlag = newTaskFlag
        chStatus = status
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    ''' <summary>
    ''' chUserType is declared String, so the Char argument is kept as a one-character string and
    ''' compared with "O" and "M".
    ''' </summary>
    Dim strTaskId, chUserType, strUserOROwner As String
    Dim blnNewTaskFlag As Boolean
    Dim dtNotes As New DataTable
    Dim strOwner, strMember As String
    ''' <summary>
    ''' True means the next header row shows the sender's name, False means "...". It starts True so
    ''' the first note gets a name, and its last value carries from Load into cmdSend_Click.
    ''' </summary>
    Dim flip As Boolean = True
    Dim chStatus As Char
    ''' <summary>
    ''' Bold copy of the form font, used to draw sender names in header rows.
    ''' </summary>
    Dim f As New Font(Appearance.Font, FontStyle.Bold)
    Dim sf As New StringFormat
    Private Sub frmTaskNotes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim & " - Task Notes"
            ' The note box stays enabled only for status "C".
            If chStatus <> "C" Then
                txtNote.Enabled = False
            End If
            ' Maps the logged-in user and the passed name to the owner and member roles, so
            ' headers can show either name.
            If chUserType = "O" Then
                strOwner = strUserName
                strMember = strUserOROwner
            Else
                strOwner = strUserOROwner
                strMember = strUserName
            End If
            Dim arrParameters, arrValues As New ArrayList
            arrParameters.Add("taskid")
            arrValues.Add(strTaskId)
            objDB.storeProcedureDataTable("GETTASKNOTES", dtNotes, arrParameters, arrValues)
            ' Each fetched row i is turned into a pair: a header at 2*i and the note at 2*i+1. For
            ' senders O,O,M the headers become owner name, "...", member name, so a name appears
            ' only when the sender changes.
            Dim cntRows As Integer = dtNotes.Rows.Count - 1
            For i As Integer = 0 To cntRows
                ' Inserting after row 2*i pushes the unprocessed fetched rows down one place. The
                ' copy then moves the note text into the new odd row, which frees the original row
                ' to become the header.
                dtNotes.Rows.InsertAt(dtNotes.NewRow(), 2 * i + 1)
                dtNotes.Rows(2 * i + 1).Item("note") = dtNotes.Rows(2 * i).Item("note")
                If dtNotes.Rows(2 * i).Item("usertype") = "O" Then
                    If flip = False Then
                        dtNotes.Rows(2 * i).Item("note") = "..."
                    Else
                        dtNotes.Rows(2 * i).Item("note") = strOwner
                    End If
                    ' Because of the inserts, the next fetched row now sits at 2*(i+1). The bound
                    ' check stops the lookahead after the last one, which leaves flip False.
                    If 2 * (i + 1) <= 2 * cntRows AndAlso dtNotes.Rows(2 * (i + 1)).Item("usertype") = "M" Then
                        flip = True
                    Else
                        flip = False
                    End If
                Else
                    If flip = True Then
                        dtNotes.Rows(2 * i).Item("note") = strMember
                    Else
                        dtNotes.Rows(2 * i).Item("note") = "..."
                    End If
                    If 2 * (i + 1) <= 2 * cntRows AndAlso dtNotes.Rows(2 * (i + 1)).Item("usertype") = "O" Then
                        flip = True
                    Else
                        flip = False
                    End If
                End If
            Next
            gdNotes.DataSource = dtNotes
            ' Columns are addressed by position, so this depends on the column order returned by
            ' GETTASKNOTES.
            gvNotes.Columns.Item(1).Visible = False
            gvNotes.Columns.Item(2).Width = 130
            gvNotes.Columns.Item(2).OptionsColumn.FixedWidth = True
            ' "g" shows a short date with a short time.
            gvNotes.Columns.Item(2).DisplayFormat.FormatString = "g"
            txtNote.Select()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            objDB.fbCmd.Dispose()
        End Try
    End Sub

    Private Sub GridView1_CalcRowHeight(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowHeightEventArgs) Handles gvNotes.CalcRowHeight
        Try
            Dim MyDataRow As SizeF
            Using g As Graphics = Me.CreateGraphics
                ' RowHandle is used directly as an index into dtNotes, which assumes the grid is
                ' not sorted or filtered. Text is wrapped to the grid width minus the fixed
                ' column.
                MyDataRow = g.MeasureString(dtNotes.Rows.Item(e.RowHandle).Item("note"), Appearance.Font, gdNotes.Width - gvNotes.Columns.Item(2).Width, New StringFormat)
            End Using
            e.RowHeight = CInt(MyDataRow.Height + 5)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub gvNotes_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvNotes.CustomDrawCell
        Try
            ' The fill is drawn 5 pixels wider than the cell so the colour runs on without gaps
            ' between cells.
            Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width + 5, e.Bounds.Height)
            ' Even handles are the header rows built in Load and cmdSend_Click.
            If e.RowHandle Mod 2 = 0 Then
                If gvNotes.GetRowCellValue(e.RowHandle, "NOTE") = "..." Then
                    ' A continuation header ("...") is drawn at 70% height. The colour follows the
                    ' sender type: light blue for "M", light gray for anything else.
                    r.Height = r.Height * 0.7
                    If gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "M" Then
                        e.Graphics.FillRectangle(Brushes.LightBlue, r)
                    Else
                        e.Graphics.FillRectangle(Brushes.LightGray, r)
                    End If
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, r, sf)
                Else
                    If gvNotes.GetRowCellValue(e.RowHandle, "USERTYPE") = "M" Then
                        e.Graphics.FillRectangle(Brushes.LightBlue, r)
                    Else
                        e.Graphics.FillRectangle(Brushes.LightGray, r)
                    End If
                    ' Only the note column shows the sender name in bold, and the other header
                    ' cells use the normal font.
                    If e.Column.Name = "colNOTE" Then
                        e.Graphics.DrawString(e.DisplayText, f, Brushes.Black, r, sf)
                    Else
                        e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, r, sf)
                    End If
                End If
            Else
                ' Note-text rows are drawn without a fill.
                e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, r, sf)
            End If
            ' Marks the cell as painted so the grid skips its default drawing.
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally
            objDB.fbCmd.Dispose()
        End Try
    End Sub


    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Try
            ' The length limit is checked on the trimmed text, and message A27 is shown when it is
            ' exceeded.
            If txtNote.Text.Trim.Length > 255 Then
                XtraMessageBox.Show(Message("A27"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNote.Focus()
                Exit Sub
            End If
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("taskid")
            arrParam.Add("notes")
            arrParam.Add("usertype")
            arrValue.Add(strTaskId.Trim)
            arrValue.Add(txtNote.Text)
            arrValue.Add(chUserType)
            objDB.storeProcedureNonQuery("ADDTASKNOTE", arrParam, arrValue)
            'Task Notes Feature Addition Begin
            If dtNotes.Rows.Count <> 0 Then
                ' Count-2 is the last header row. If it has the same sender type as the current
                ' user, the new header shows "..."; otherwise it shows the name. With an empty
                ' table, flip keeps its value from Load.
                If (chUserType = "O" AndAlso dtNotes.Rows(dtNotes.Rows.Count - 2).Item("usertype") = "O") Or (chUserType = "M" AndAlso dtNotes.Rows(dtNotes.Rows.Count - 2).Item("usertype") = "M") Then
                    flip = False
                Else
                    flip = True
                End If
            End If
            ' Appends a header row and a note row so the grid matches the even/odd layout without
            ' fetching the notes again.
            dtNotes.Rows.InsertAt(dtNotes.NewRow, dtNotes.Rows.Count)
            dtNotes.Rows.InsertAt(dtNotes.NewRow, dtNotes.Rows.Count)
            dtNotes.Rows(dtNotes.Rows.Count - 2).Item("usertype") = chUserType
            ' The header takes its time from the server clock rather than the local one.
            dtNotes.Rows(dtNotes.Rows.Count - 2).Item("notedate") = GetServerDateTime()
            If flip = False Then
                dtNotes.Rows(dtNotes.Rows.Count - 2).Item("Note") = "..."
            Else
                dtNotes.Rows(dtNotes.Rows.Count - 2).Item("Note") = strUserName
            End If
            dtNotes.Rows(dtNotes.Rows.Count - 1).Item("Note") = txtNote.Text
            txtNote.Text = ""
            'Task Notes Feature Addition End
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub refreshDataSource()
        Dim objtaskmanipulation As clsTaskManipulation
        Try
            ' One new clsTaskManipulation is created and refreshed for each grid control on the
            ' main form's selected tab page.
            For Each c As Control In objMain.tcMain.SelectedTabPage.Controls
                If TypeOf c Is DevExpress.XtraGrid.GridControl Then
                    objtaskmanipulation = New clsTaskManipulation()
                    objtaskmanipulation.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub txtNote_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNote.TextChanged
        Try
            ' Send is enabled only when the note has some non-blank text.
            If txtNote.Text.Trim.Length = 0 Then
                cmdSend.Enabled = False
            Else
                cmdSend.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmTaskNotes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' A member checks USERNOTEFLAG and any other user type checks OWNERNOTEFLAG on the
            ' focused row of the main grid. The refresh runs only when that flag is DBNull.
            If chUserType = "M" Then
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "USERNOTEFLAG") Is DBNull.Value Then
                    refreshDataSource()
                End If
            Else
                If objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "OWNERNOTEFLAG") Is DBNull.Value Then
                    refreshDataSource()
                End If
            End If
            ' Calls the main form's timer handler directly so the new-task check runs at once
            ' instead of on the next tick.
            objMain.tmrCheckForNewTasks_Tick(Me, New System.EventArgs())
            objMain.trvTask.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
