' Collects a task title, due date and priority for a document and inserts a check-in request task
' for the user who has it checked out. The constructor stores the document and user strings, and
' the Load handler splits them for display. The date-change handler sets a flag only when the user
' edits the date. The click handler then validates the input, builds parallel column and value
' lists and calls the TASKMANIPULATION stored procedure.
#Region ".imports"

Imports DevExpress.XtraEditors
Imports GalbeRio

#End Region

Namespace ZenvaVan
Public Class frmRequestCheckIn

#Region "Variable Declaration"

    ''' <summary>
    ''' Text before the last "&gt;" is shown in txtDocument and text after it is sent as fileid, so
    ''' "A&gt;B&gt;42" shows "A&gt;B" and sends "42".
    ''' </summary>
    Private strDocumentPath As String
    ''' <summary>
    ''' Split at the last "\": the part before it appears in the header and the part after it
    ''' becomes memberid. Without a "\" the Load handler's Substring(0, -1) throws and is caught
    ''' there.
    ''' </summary>
    Dim strCheckedOutUser As String
    ''' <summary>
    ''' Set only by user edits after loading, so the past-date check skips the default date.
    ''' </summary>
    Dim blnDueDateChanged As Boolean

    'Defines whether FormLoad() function is in process or not
    Dim blnFormLoad As Boolean

#End Region

    Public Sub New(ByVal DocumentPath As String, ByVal CheckOutUser As String)

        ' Constructor for passing the document path to checkin

        MyBase.New()

        strDocumentPath = DocumentPath

        strCheckedOutUser = CheckOutUser

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmRequestCheckIn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            LoadApplicationIcon(Me)

            Text = strDVTitleClient & " - " & "Request CheckIn Task"

            lblHeader.Text = "The following request will generate a new task <B>" & _
                strCheckedOutUser.Substring(0, strCheckedOutUser.LastIndexOf("\")) & "</B>"

            txtDocument.Text = strDocumentPath.Substring(0, strDocumentPath.LastIndexOf(">"))

            ' Raised while defaults are assigned so that the change handler does not treat setting
            ' Now as a user edit.
            blnFormLoad = True

            dtpDueDate.EditValue = Now

            rbtnPriority.SelectedIndex = 1

            blnFormLoad = False

        Catch ex As Exception
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdRequestCheckIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequestCheckIn.Click

        If blnDueDateChanged Then
            ' Runs only if the user changed the date, for example picking yesterday shows message
            ' A28 and cancels the request.
            If dtpDueDate.EditValue < Today And dtpDueDate.EditValue <> Nothing Then
                XtraMessageBox.Show(Message("A28"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                dtpDueDate.Focus()
                Exit Sub
            End If
        End If

        Try
            If txtTaskTitle.Text.Trim.Length = 0 Then
                XtraMessageBox.Show(Message("A151"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtTaskTitle.Focus()
                Exit Sub
            End If

            ' Columns and Values are matched by position, so any entry added or moved in one list
            ' must be added or moved at the same index in the other.
            Dim Columns As New ArrayList
            Dim Values As New ArrayList
            Columns.Add("command")
            Columns.Add("tasktype")
            Columns.Add("taskid")
            Columns.Add("tasktitle")
            Columns.Add("duedate")
            Columns.Add("priority")
            Columns.Add("reminderdate")
            Columns.Add("remindertime")
            Columns.Add("recurrence")
            Columns.Add("ownerid")
            Columns.Add("memberid")
            Columns.Add("fileid")
            Columns.Add("status")

            Values.Add("INSERT")
            Values.Add("Task Out")
            Values.Add("")
            Values.Add(txtTaskTitle.Text)
            If dtpDueDate.EditValue Is Nothing OrElse IsDBNull(dtpDueDate.EditValue) Then
                Values.Add(System.DBNull.Value)
            Else
                Values.Add(FormatDateTime(CType(dtpDueDate.EditValue, Date), DateFormat.ShortDate))
            End If
            ' Index 0 sends "H" and every other index sends "N", so the Load default of index 1
            ' gives "N".
            Values.Add(IIf(rbtnPriority.SelectedIndex = 0, "H", "N"))
            Values.Add(System.DBNull.Value)
            Values.Add(System.DBNull.Value)
            Values.Add(System.DBNull.Value)
            Values.Add(strUserId)
            Values.Add(strCheckedOutUser.Substring(strCheckedOutUser.LastIndexOf("\") + 1))
            Values.Add(strDocumentPath.Substring(strDocumentPath.LastIndexOf(">") + 1))
            Values.Add("C")

            objDB.storeProcedureNonQuery("TASKMANIPULATION", Columns, Values)

            ' Reached only if the procedure call does not throw. On failure the error is logged
            ' and the form stays open.
            Me.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dtpDueDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDueDate.EditValueChanged
        Try
            ' Skips changes made during Load so that only user edits set the flag.
            If blnFormLoad Then Exit Sub
            blnDueDateChanged = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
