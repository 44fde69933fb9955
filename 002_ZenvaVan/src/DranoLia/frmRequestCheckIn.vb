' Asks the user holding a checked-out document to check it in. The constructor takes two values
' that each pack a display part and an identifier, separated by the last backslash. Load shows the
' display parts. The request button uses the identifiers to insert a task row through the
' TASKMANIPULATION stored procedure, then closes the form.
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmRequestCheckIn
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Both fields are set once in the constructor, before InitializeComponent, so Load and the
    ''' click handler can rely on them.
    ''' </summary>
    Dim strDocumentPath, strCheckedOutUser As String

    Public Sub New(ByVal DocumentPath As String, ByVal CheckOutUser As String)
        MyBase.New()
        strDocumentPath = DocumentPath
        strCheckedOutUser = CheckOutUser
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmRequestCheckIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim & " - Request CheckIn"
            ' Shows only the text before the last backslash, so "Report.doc\F0012" displays as
            ' "Report.doc"; a value with no backslash makes Substring(0, -1) throw, which the
            ' Catch reports.
            txtDocument.Text = strDocumentPath.Substring(0, strDocumentPath.LastIndexOf("\"))
            lblCheckedOutBy.Text = strCheckedOutUser.Substring(0, strCheckedOutUser.LastIndexOf("\"))
        Catch ex As Exception
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdRequestCheckIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRequestCheckIn.Click
        Try
            If txtTaskTitle.Text.Trim.Length = 0 Then
                XtraMessageBox.Show(Message("A151"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtTaskTitle.Focus()
                Exit Sub
            End If
            ' Two parallel lists, where the parameter name at each index pairs with the value at
            ' the same index, so both lists must keep the same order and count of 13.
            Dim arrControl As New ArrayList
            Dim arrValue As New ArrayList
            arrControl.Add("command")
            arrControl.Add("tasktype")
            arrControl.Add("taskid")
            arrControl.Add("tasktitle")
            arrControl.Add("duedate")
            arrControl.Add("priority")
            arrControl.Add("reminderdate")
            arrControl.Add("remindertime")
            arrControl.Add("recurrence")
            arrControl.Add("ownerid")
            arrControl.Add("memberid")
            arrControl.Add("fileid")
            arrControl.Add("status")
            arrValue.Add("INSERT")
            arrValue.Add("Task Out")
            arrValue.Add(GetMaxNo("taskid", "taskrouting", "TR", 10))
            arrValue.Add(txtTaskTitle.Text)
            arrValue.Add(Nothing)
            arrValue.Add("N")
            arrValue.Add(Nothing)
            arrValue.Add(Nothing)
            arrValue.Add(Nothing)
            arrValue.Add(strUserId)
            ' Takes the identifier after the last backslash, so "Jane\U007" gives "U007"; with no
            ' backslash, LastIndexOf returns -1 and the whole string is used.
            arrValue.Add(strCheckedOutUser.Substring(strCheckedOutUser.LastIndexOf("\") + 1))
            arrValue.Add(strDocumentPath.Substring(strDocumentPath.LastIndexOf("\") + 1))
            arrValue.Add("C")
            ' The form closes only after the insert succeeds; on an exception it stays open after
            ' logging.
            objDB.storeProcedureNonQuery("TASKMANIPULATION", arrControl, arrValue)
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
