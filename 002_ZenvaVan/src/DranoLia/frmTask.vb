' A dialog for creating, editing or viewing one task, with an optional list of attached stored
' documents. The constructor records the task type, the new/existing choice, the id and the
' status, and lays out the controls. The Load handler fills the controls from the TASKREADER and
' GET_TASK_DOCUMENTS stored procedures and locks them according to the status. Save writes the
' task through TASKMANIPULATION and then rewrites its TASKDOCUMENTS rows. The documents list is
' kept index-for-index in step with lbDocuments, and the task reader opened in Load stays open
' until the form's Closed event.
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmTask

    ''' <summary>
    ''' Main constructor: the fields are set before InitializeComponent, and AdjustComponent runs
    ''' after it because it moves designer-created controls. blnFormLoad is raised first so that
    ''' value changes made during setup and Load do not count as user edits. Status defaults to C,
    ''' which Load treats as an editable current task.
    ''' </summary>
    Public Sub New(ByVal TaskType As String, ByVal NewTask As Boolean, Optional ByVal TaskId As String = Nothing, _
                    Optional ByVal userORownerName As String = Nothing, Optional ByVal status As Char = "C"c, Optional ByVal blnTaskReminder As Boolean = False)
        MyBase.New()
        Try
            strTaskType = TaskType
            blnNewTask = NewTask
            strTaskId = TaskId
            strUserOROwnerName = userORownerName
            blnFormLoad = True
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Layout must be fixed before anything toggles cbxDocuments, because the
            ' CheckedChanged handler shifts controls relative to wherever they stand at that
            ' moment.
            AdjustComponent()
            ' chStatus and fromTaskReminder are set here but only read later, in Load and cmdAdd,
            ' so setting them after InitializeComponent is early enough.
            chStatus = status
            fromTaskReminder = blnTaskReminder
        Catch ex As Exception
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new task with documents already attached, from a comma-separated list of ids.
    ''' Me.New must come first, so the shared setup and layout run before any document is added.
    ''' </summary>
    Public Sub New(ByVal TaskType As String, ByVal DocumentsId As String)
        Me.New(TaskType, True, Nothing, Nothing, "C"c, False)
        Try
            Dim arrDocs As String()
            Dim strRead As String

            ' Checking the box fires cbxDocuments_CheckedChanged, which shows the documents group
            ' and, for a new task, moves the Save and Cancel buttons down by 143 and grows the
            ' form by 143.
            cbxDocuments.Checked = True

            ' Each id is resolved by GetPath into "idpath>name". The part after the first ">"
            ' becomes the list text, with a folder prefix. The part before it, prefixed with a
            ' backslash, is what documents stores.
            arrDocs = DocumentsId.Split(","c)
            For i As Integer = 0 To arrDocs.Length - 1
                strRead = GetPath(arrDocs(i), "N")
                AddDocs("Docsvault\" + strRead.Substring(strRead.IndexOf(">") + 1), "\" + strRead.Substring(0, strRead.IndexOf(">")))
            Next
            chStatus = "C"c
        Catch ex As Exception
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Command and reader for the task row. fbReader is filled in Load and closed only in
    ''' frmTask_Closed, so the row stays readable for the life of an existing-task form.
    ''' </summary>
    Private fbcomTaskManager As FirebirdSql.Data.FirebirdClient.FbCommand
    Private WithEvents objOpenVault As Openvault.frmOpenvault
    Private fbReader As FirebirdSql.Data.FirebirdClient.FbDataReader
    ''' <summary>
    ''' blnFormLoad suppresses the two change flags while the form is being built, until Load
    ''' finishes. The change flags are set only by the EditValueChanged handlers of the date and
    ''' time editors.
    ''' </summary>
    Private blnDueDateChanged, blnFormLoad, blnReminderChanged As Boolean


    Private strTaskType As String
    Private blnNewTask As Boolean
    Private strTaskId As String
    Private strUserOROwnerName As String
    Private dsetTask As DataSet = New DataSet
    Private fbdaTask As FbDataAdapter = New FbDataAdapter
    Private fbcomTask As FbCommand = New FbCommand
    Private strQuery As String
    Private TaskMember As ArrayList = New ArrayList
    Private TaskMemberId As Collection = New Collection
    Private MemberName As ArrayList = New ArrayList
    Private userid As ArrayList = New ArrayList
    Private username As ArrayList = New ArrayList
    Private i As Short
    Private idx As Short = -1
    ''' <summary>
    ''' Holds one id path per entry in lbDocuments, at the same index, because AddDocs adds to both.
    ''' Remove, RemoveAll and every menu action that reads documents(SelectedIndex) depend on the
    ''' two lists staying aligned.
    ''' </summary>
    Private documents As ArrayList = New ArrayList
    Private RoutedDocuments As ArrayList = New ArrayList
    ''' <summary>
    ''' Note flags read from the task row: "Y" means cmdNotes must first mark the note read. They
    ''' default to "N" when the column is null or the task is new.
    ''' </summary>
    Private chUserNoteFlag As Char = "N"c
    Private chOwnerNoteFlag As Char = "N"c
    Private chNewTaskFlag As Char = "N"c
    ''' <summary>
    ''' Reused by both mouse handlers to hold the pointer position passed to IndexFromPoint.
    ''' </summary>
    Private HitPoint As Point = New Point
    Private fromTaskReminder As Boolean
    ''' <summary>
    ''' C, D or F. Load uses it to choose the caption and which controls are read-only, and it is
    ''' forwarded to the notes form.
    ''' </summary>
    Private chStatus As Char
    Private nidx As Integer = -1
    Private folImagelist As New System.Windows.Forms.ImageList

    ''' <summary>
    ''' Only personal tasks get the fixed layout. For an existing personal task the controls are
    ''' stacked from 284: Done at 258, Documents at 284, the group and buttons at 310, and the form
    ''' height at 371. For a new one, Done is hidden and everything moves up one 26-pixel row:
    ''' Documents at 258, buttons at 258, height 319.
    ''' </summary>
    Private Sub AdjustComponent()
        '\\Adjust component of form

        gbxDocuments.Visible = False
        Select Case blnNewTask
            '\\If existing Task
            Case False
                Select Case strTaskType
                    '\\If Task List
                    Case "Personal"
                        cmdNotes.Visible = False
                        cbxDocuments.Top = 284
                        gbxDocuments.Top = 284 + 26
                        cbxDone.Top = 284 - 26
                        cmdSave.Top = 284 + 26
                        cmdCancel.Top = 284 + 26
                        Me.Height = 284 + 87
                End Select
            ' New tasks of every type hide Done and Notes. Existing non-personal tasks keep Notes,
            ' which cmdNotes_Click uses to mark and open task notes.
            Case True
                cbxDone.Visible = False
                cmdNotes.Visible = False
                Select Case strTaskType
                    '\\If Task List
                    Case "Personal"
                        cbxDocuments.Top = 284 - 26
                        gbxDocuments.Top = 284
                        cmdSave.Top = 284 - 26
                        cmdCancel.Top = 284 - 26
                        Me.Height = 284 + 35
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' Checking the box enables the reminder panel and seeds both editors with the current time.
    ''' During Load this runs before the stored reminder values are assigned, so the stored values
    ''' win. Unchecking clears both, which cmdSave reads as "no reminder" and writes as nulls.
    ''' </summary>
    Private Sub cbxReminder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxReminder.CheckedChanged
        Try
            If cbxReminder.Checked = True Then
                pnlReminder.Enabled = True
                dtpReminderDate.EditValue = Now
                dtpReminderTime.EditValue = Now
            Else
                pnlReminder.Enabled = False
                dtpReminderDate.EditValue = Nothing
                dtpReminderTime.EditValue = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cbxRepeatTask_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxRepeatTask.CheckedChanged
        Try
            If cbxRepeatTask.Checked = True Then
                rbtnTaskRecurrence.Enabled = True
            Else
                rbtnTaskRecurrence.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the constructor has stored the task settings. First the caption and read-only
    ''' state are set from chStatus. Then either defaults for a new task are filled in, or the task
    ''' row and its documents are read. blnFormLoad is cleared only at the end, so the reminder and
    ''' due-date handlers fired while filling do not flag changes.
    ''' </summary>
    Private Sub frmTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim param As ArrayList
        Dim value As ArrayList
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim + " - Task"
            ' The list box shares the main window's image list, so the icon indexes from
            ' GetIconIDX refer to that list.
            lbDocuments.ImageList = objMain.imglstMain
            Select Case chStatus
                Case "C"c
                    If blnNewTask = True Then
                        Me.Text = strDVTitle.Trim + " - New Task"
                    Else
                        Me.Text = strDVTitle.Trim + " - Edit Task"
                    End If
                ' A done task locks its fields but leaves Done and Save usable, so unchecking Done
                ' and saving writes status C again. A filed task (F) also locks Done and disables
                ' Save, turning Cancel into Close.
                Case "D"c
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    dtpReminderDate.Properties.ReadOnly = True
                    dtpReminderTime.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    rbtnTaskRecurrence.Properties.ReadOnly = True
                    cbxDocuments.Properties.ReadOnly = True
                    cmdAdd.Enabled = False
                    cmdRemove.Enabled = False
                    cmdRemoveAll.Enabled = False
                    Me.Text = strDVTitle.Trim + " - Done Task"
                Case "F"c
                    txtTaskTitle.Properties.ReadOnly = True
                    dtpDueDate.Properties.ReadOnly = True
                    rbtnPriority.Properties.ReadOnly = True
                    cbxReminder.Properties.ReadOnly = True
                    dtpReminderDate.Properties.ReadOnly = True
                    dtpReminderTime.Properties.ReadOnly = True
                    cbxRepeatTask.Properties.ReadOnly = True
                    rbtnTaskRecurrence.Properties.ReadOnly = True
                    cbxDone.Properties.ReadOnly = True
                    cbxDocuments.Properties.ReadOnly = True
                    cmdAdd.Enabled = False
                    cmdRemove.Enabled = False
                    cmdRemoveAll.Enabled = False
                    cmdSave.Enabled = False
                    cmdCancel.Text = "Close"
                    Me.Text = strDVTitle.Trim + " - Filed Task"
            End Select

            If blnNewTask = True Then
                ' New tasks default to today's due date and the second priority option, which
                ' cmdSave writes as "N".
                dtpDueDate.EditValue = Now()
                rbtnPriority.SelectedIndex = 1
                Select Case strTaskType
                    Case "Task Out"
                End Select
            Else
                param = New ArrayList
                value = New ArrayList
                param.Add("taskid")
                param.Add("tasktype")
                value.Add(strTaskId.Trim())
                value.Add(strTaskType.Trim())
                ' The reader is advanced once and left open. The later blocks read more columns
                ' from the same row, and the Closed handler closes it. The parameter and value
                ' lists are matched by position.
                fbReader = objDB.storeProcedureReader("TASKREADER", param, value)
                fbReader.Read()
                txtTaskTitle.Text = (fbReader!tasktitle)
                txtTaskTitle.DeselectAll()
                If fbReader!duedate Is DBNull.Value Then
                    dtpDueDate.EditValue = Nothing
                Else
                    dtpDueDate.EditValue = fbReader!duedate
                End If
                ' Only "H" selects the first priority option. Any other stored value falls to the
                ' normal one, the reverse of cmdSave's mapping.
                If fbReader!priority = "H" Then
                    rbtnPriority.SelectedIndex = 0
                Else
                    rbtnPriority.SelectedIndex = 1
                End If
                '\\Load task documents
                param = New ArrayList
                value = New ArrayList
                param.Add("TASKID")
                value.Add(strTaskId)
                ' Every attached document is re-resolved. When GetPath returns exactly
                ' "False>False", the list shows the stored filename and documents keeps the bare
                ' file id. Otherwise it keeps the resolved id path without a leading backslash,
                ' which is why cmdAdd checks for duplicates in both forms.
                Dim fbDocReader As FbDataReader = objDB.storeProcedureReader("GET_TASK_DOCUMENTS", param, value)
                Dim strRead As String
                While fbDocReader.Read()
                    strRead = GetPath(CStr(fbDocReader!fileid), "N")
                    If strRead = "False>False" Then
                        strRead = fbDocReader!fileid & ">" & fbDocReader!filename
                        AddDocs(strRead.Substring(strRead.IndexOf(">") + 1), strRead.Substring(0, strRead.IndexOf(">")))
                    Else
                        AddDocs("Docsvault\" + strRead.Substring(strRead.IndexOf(">") + 1), strRead.Substring(0, strRead.IndexOf(">")))
                    End If
                    ' Checking the box inside the loop only shifts the layout on the first pass,
                    ' since CheckedChanged fires only on a real change. Making it read-only stops
                    ' the box being unchecked while documents are listed.
                    cbxDocuments.Checked = True
                    cbxDocuments.Properties.ReadOnly = True
                End While
                fbDocReader.Close()
                Select Case strTaskType
                    Case "Personal"
                        If fbReader!reminderdate Is DBNull.Value Then
                            cbxReminder.Checked = False
                        Else
                            cbxReminder.Checked = True
                            dtpReminderDate.EditValue = fbReader!reminderdate
                            ' Setting cbxReminder.Checked first runs its handler, which fills in
                            ' Now. These two assignments then replace that with the stored date
                            ' and time.
                            dtpReminderTime.EditValue = CDate(fbReader!remindertime)
                        End If
                        If fbReader!recurrence Is DBNull.Value Then
                            cbxRepeatTask.Checked = False
                        Else
                            cbxRepeatTask.Checked = True
                            ' The letters match cmdSave, which writes the first character of the
                            ' chosen option's description. The D, W, M and Y order here must match
                            ' the order of the option items.
                            Select Case fbReader!recurrence
                                Case "D"
                                    rbtnTaskRecurrence.SelectedIndex = 0
                                Case "W"
                                    rbtnTaskRecurrence.SelectedIndex = 1
                                Case "M"
                                    rbtnTaskRecurrence.SelectedIndex = 2
                                Case "Y"
                                    rbtnTaskRecurrence.SelectedIndex = 3
                            End Select
                        End If
                    ' For assigned tasks, the name passed to the constructor is kept as the task
                    ' member. Task In tasks load no reminder but the user note flag; the other
                    ' types load the reminder and the owner note flag.
                    Case Else
                        TaskMember.Add(strUserOROwnerName)
                        Select Case strTaskType
                            Case "Task In"
                                If Not fbReader!usernoteflag Is DBNull.Value Then
                                    chUserNoteFlag = CChar(fbReader!usernoteflag)
                                End If
                            Case Else
                                If fbReader!reminderdate Is DBNull.Value Then
                                    cbxReminder.Checked = False
                                Else
                                    cbxReminder.Checked = True
                                    dtpReminderDate.EditValue = fbReader!reminderdate
                                    dtpReminderTime.EditValue = CDate(fbReader!remindertime)
                                End If
                                If Not fbReader!ownernoteflag Is DBNull.Value Then
                                    chOwnerNoteFlag = CChar(fbReader!ownernoteflag)
                                End If
                        End Select
                        ' Unlike the note flags, this column is converted without a null check.
                        chNewTaskFlag = CChar(fbReader!newtaskflag)
                End Select
                ' Only a stored "D" ticks Done. Any other status leaves it unchecked, and saving
                ' without ticking it writes "C".
                If fbReader!status = "D" Then
                    cbxDone.Checked = True
                End If
            End If

            blnFormLoad = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' This disposes the data object's shared command, not fbReader, so the task row can
            ' still be read after Load.
            objDB.fbCmd.Dispose()
            param = Nothing
            value = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only title stops the save. A new task first gets an id from GetMaxNo,
    ''' with prefix TR for Task Out and TK for other types, and the id is kept in strTaskId for the
    ''' document rows. The name/value lists are then filled pairwise in the order TASKMANIPULATION
    ''' expects, with INSERT or UPDATE chosen by the new-task flag.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim param, value As ArrayList
        Try
            If txtTaskTitle.Text.Trim.Length = 0 Then
                XtraMessageBox.Show(Message("A151"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtTaskTitle.Focus()
                Exit Sub
            End If
            If blnNewTask Then
                If strTaskType = "Task Out" Then
                    strTaskId = GetMaxNo("", "", "TR", 10)
                Else
                    strTaskId = GetMaxNo("", "", "TK", 10)
                End If
            End If
            param = New ArrayList
            value = New ArrayList
            param.Add("command")
            value.Add(IIf(blnNewTask, "INSERT", "UPDATE"))
            param.Add("tasktype")
            value.Add(strTaskType)
            param.Add("taskid")
            value.Add(strTaskId.Trim)
            param.Add("tasktitle")
            value.Add(txtTaskTitle.Text.Trim)
            param.Add("duedate")
            If dtpDueDate.EditValue Is Nothing Then
                value.Add(DBNull.Value)
            Else
                ' Only the date part is stored. For example, a due value of 5 March 14:30 is sent
                ' as 5 March 00:00.
                value.Add(CDate(dtpDueDate.EditValue).Date)
            End If
            param.Add("priority")
            value.Add(IIf(rbtnPriority.SelectedIndex = 0, "H", "N"))
            ' Both names are added before their values, so the two values must follow in the same
            ' order. The time is sent as text, for example 09:05 in 24-hour form, and is parsed
            ' back with CDate in Load.
            param.Add("reminderdate")
            param.Add("remindertime")
            If cbxReminder.Checked Then
                value.Add(CDate(dtpReminderDate.EditValue).Date)
                value.Add(Format(dtpReminderTime.EditValue, "HH:mm"))
            Else
                value.Add(DBNull.Value)
                value.Add(DBNull.Value)
            End If
            param.Add("recurrence")
            ' Recurrence is sent only when Repeat is ticked and an option is chosen, and only as
            ' the first letter of its description. Otherwise it is null.
            If cbxRepeatTask.Checked And rbtnTaskRecurrence.SelectedIndex >= 0 Then
                value.Add(rbtnTaskRecurrence.Properties.Items(rbtnTaskRecurrence.SelectedIndex).Description.Substring(0, 1))
            Else
                value.Add(DBNull.Value)
            End If
            param.Add("ownerid")
            value.Add(strUserId)
            param.Add("memberid")
            value.Add(DBNull.Value)
            param.Add("fileid")
            value.Add(DBNull.Value)
            param.Add("status")
            value.Add(IIf(cbxDone.Checked, "D", "C"))
            objDB.storeProcedureNonQuery("TASKMANIPULATION", param, value)
            ' The attached documents: one TASKDOCUMENTS row per file id (last segment of the id path).
            param = New ArrayList
            value = New ArrayList
            param.Add("TASKID")
            value.Add(strTaskId.Trim)
            ' Existing document links are deleted and rebuilt from documents, so removals in the
            ' list take effect. FILEID is added to param once, after the delete, so each insert
            ' reuses the TASKID/FILEID pair with a fresh value list.
            objDB.cmdExecuteNonQuery("delete from TASKDOCUMENTS where TASKID = @TASKID", param, value)
            param.Add("FILEID")
            For Each strDoc As String In documents
                value = New ArrayList
                value.Add(strTaskId.Trim)
                ' Only the segment after the last backslash is stored. For example, "\4\17\230" is
                ' saved as 230, and a bare id with no backslash is saved unchanged.
                value.Add(strDoc.Substring(strDoc.LastIndexOf("\") + 1))
                objDB.cmdExecuteNonQuery("insert into TASKDOCUMENTS (TASKID, FILEID) values (@TASKID, @FILEID)", param, value)
            Next
            ' Setting DialogResult to OK tells the opener the task was written. A failure anywhere
            ' above skips this, so the form stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' fbReader is only opened for an existing task, so only then is it closed here.
    ''' </summary>
    Private Sub frmTask_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            If Not blnNewTask Then
                fbReader.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Before opening the notes form, a pending unread-note flag is cleared through
    ''' mark_read_task_note. The open task grid is then refreshed, the global unread counter is
    ''' lowered by one and the local flag is reset, so a second click does not lower the counter
    ''' again. Task In notes open in mode M and carry the new-task flag. Every other type is marked
    ''' as Task Out and opens in mode O.
    ''' </summary>
    Private Sub cmdNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotes.Click
        Try
            Dim param As New ArrayList
            Dim value As New ArrayList
            If strTaskType = "Task In" Then
                If chUserNoteFlag = "Y" Then
                    param.Add("tasktype")
                    param.Add("taskid")
                    value.Add("Task In")
                    value.Add(strTaskId)
                    objDB.storeProcedureNonQuery("mark_read_task_note", param, value)
                    refreshDataSource()
                    NewTaskInNotes -= 1
                    chUserNoteFlag = "N"c
                    objMain.trvTask.Refresh()
                End If
                If chNewTaskFlag = "Y" Then
                    Dim frmTaskNotes As New frmTaskNotes(strTaskId, "M"c, strUserOROwnerName, chStatus, True)
                    frmTaskNotes.ShowDialog()
                    frmTaskNotes.Dispose()
                Else
                    Dim frmTaskNotes As New frmTaskNotes(strTaskId, "M"c, strUserOROwnerName, chStatus, False)
                    frmTaskNotes.ShowDialog()
                    frmTaskNotes.Dispose()
                End If
            Else
                If chOwnerNoteFlag = "Y" Then
                    param.Clear()
                    value.Clear()
                    param.Add("tasktype")
                    param.Add("taskid")
                    value.Add("Task Out")
                    value.Add(strTaskId)
                    objDB.storeProcedureNonQuery("mark_read_task_note", param, value)
                    refreshDataSource()
                    NewTaskOutNotes -= 1
                    chOwnerNoteFlag = "N"c
                    objMain.trvTask.Refresh()
                End If
                Dim frmTaskNotes As New frmTaskNotes(strTaskId, "O"c, strUserOROwnerName, chStatus, False)
                frmTaskNotes.ShowDialog()
                frmTaskNotes.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The shift is 143 for a new task and 117 for an existing one, added when checked and taken
    ''' back when unchecked. A personal new task therefore goes from Save at 258 and height 319 to
    ''' 401 and 462. The Load and constructor code never checks the box twice in a row, so the
    ''' offsets stay balanced.
    ''' </summary>
    Private Sub cbxDocuments_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxDocuments.CheckedChanged
        Try
            Dim intShift As Int16
            If blnNewTask Then
                intShift = 143
            Else
                intShift = 117
            End If
            If cbxDocuments.Checked Then
                cmdSave.Top += intShift
                cmdCancel.Top += intShift
                Me.Height += intShift
                gbxDocuments.Visible = True
            Else

                cmdSave.Top -= intShift
                cmdCancel.Top -= intShift
                Me.Height -= intShift
                gbxDocuments.Visible = False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the document picker and adds each chosen file to the task. The picker is topmost when
    ''' this form came from a reminder. The picker's arrIDPath and arrNamePath are parallel lists,
    ''' and the last segment of each id path is the file id.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            objOpenVault = New Openvault.frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False)
            If fromTaskReminder Then
                objOpenVault.TopMost = True
            End If
            objOpenVault.blnfile = True
            objOpenVault.Text = strDVTitle + " - Route Document"
            objOpenVault.btnOk.Text = "Add"
            objOpenVault.ShowDialog()
            Dim selItem, strPath As String, IsExistDoc As Boolean
            Dim arr, arrPath As String()
            For i As Short = 0 To objOpenVault.arrIDPath.Count - 1

                selItem = objOpenVault.arrIDPath(i).ToString.Substring(objOpenVault.arrIDPath(i).ToString.LastIndexOf("\") + 1)
                ' For a shortcut, the target id is read from container.linkto. The picker entries
                ' at this index are then replaced with the target's resolved name and
                ' backslash-prefixed id path, so the list shows and stores the target, not the
                ' shortcut.
                If objOpenVault.arrNamePath(i).ToString.EndsWith(".lnk") Then
                    selItem = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(selItem, "'", "''") & "'", False))
                    Dim strRead As String = GetPath(selItem, "N")
                    arr = Split(GetPath(selItem, "N"), ">")
                    ' The stored file is expected at strDocsPath\<id part><extension of name
                    ' part>. For example, "7\42>Plan.docx" is looked for as strDocsPath\7\42.docx.
                    ' A missing file shows message A44 and is skipped.
                    strPath = strDocsPath + "\" + arr(0) & Path.GetExtension(arr(1))
                    If Not File.Exists(strPath) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK)
                    Else

                        objOpenVault.arrNamePath(i) = "Docsvault\" & strRead.Substring(strRead.IndexOf(">") + 1)
                        objOpenVault.arrIDPath(i) = "\" & strRead.Substring(0, strRead.IndexOf(">"))
                        ' Documents may hold the id path with or without its leading backslash,
                        ' depending on how it was loaded, so both forms are checked. Duplicates
                        ' are not added, and one notice (A141) is shown after the loop.
                        If Not documents.Contains(objOpenVault.arrIDPath(i)) And Not documents.Contains(objOpenVault.arrIDPath(i).ToString.Substring(1)) Then
                            AddDocs(objOpenVault.arrNamePath(i), objOpenVault.arrIDPath(i))
                        Else
                            IsExistDoc = True
                        End If
                    End If
                Else
                    arrPath = Split(GetPath(selItem, "N"), ">")
                    strPath = strDocsPath + "\" + arrPath(0) & Path.GetExtension(arrPath(1))
                    If Not File.Exists(strPath) Then
                        XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK)
                    ElseIf Not documents.Contains(objOpenVault.arrIDPath(i)) And Not documents.Contains(objOpenVault.arrIDPath(i).ToString.Substring(1)) Then
                        AddDocs(objOpenVault.arrNamePath(i), objOpenVault.arrIDPath(i))
                    Else
                        IsExistDoc = True
                    End If
                End If
            Next
            If IsExistDoc = True Then XtraMessageBox.Show(Message("A141"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Once anything was picked, the Documents box is locked so it cannot be unchecked
            ' while files are listed.
            If Not objOpenVault.arrIDPath.Count = 0 Then
                cbxDocuments.Properties.ReadOnly = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            If Not objOpenVault Is Nothing Then
                objOpenVault.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one list entry and its id path to documents, keeping the two lists aligned. The
    ''' extension is taken from the last dot, so "a.b.pdf" gives ".pdf", and a name with no dot uses
    ''' a fixed placeholder key. The icon variant is 1 when checked out by the current user, 2 when
    ''' checked out by someone else, and the default otherwise, all judged by the id path's last
    ''' segment.
    ''' </summary>
    Private Sub AddDocs(ByVal Filename As String, ByVal folderId As String)
        Try
            Dim extension As String
            If InStr(Filename, ".") > 0 Then
                extension = Filename.Substring(Filename.LastIndexOf("."))
            Else
                extension = "Norvatro"
            End If
            If IsCheckOut(folderId.Substring(folderId.LastIndexOf("\") + 1)) Then
                If IsCheckoutByMe(folderId.Substring(folderId.LastIndexOf("\") + 1)) Then
                    lbDocuments.Items.Add(Filename, GetIconIDX(extension, 1, False))
                Else
                    lbDocuments.Items.Add(Filename, GetIconIDX(extension, 2, False))
                End If
            Else
                lbDocuments.Items.Add(Filename, GetIconIDX(extension))
            End If
            documents.Add(folderId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            If Not lbDocuments.SelectedItem Is Nothing Then
                If XtraMessageBox.Show(Me, Message("A139"), strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The selected indices are copied first, because removing items changes the
                    ' live selection. The array is declared with upper bound Count, one slot more
                    ' than is filled.
                    Dim indexes(lbDocuments.SelectedIndices.Count) As Short
                    For i As Short = 0 To CType(lbDocuments.SelectedIndices.Count - 1, Int16)
                        indexes(i) = lbDocuments.SelectedIndices(i)
                    Next i
                    '--- now we remove the items:
                    For i As Short = CType(lbDocuments.SelectedIndices.Count - 1, Int16) To 0 Step -1
                        ' Each index is removed from documents and the list box together, walking
                        ' backwards through the copied indices so the two lists stay aligned.
                        documents.RemoveAt(indexes(i))
                        lbDocuments.Items.Remove(lbDocuments.Items(indexes(i)))
                    Next i

                    ' An empty list unlocks the Documents box so it can be unchecked again.
                    If lbDocuments.Items.Count = 0 Then
                        cbxDocuments.Properties.ReadOnly = False
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears both lists together, so they stay aligned at zero length, and unlocks the Documents
    ''' box.
    ''' </summary>
    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            lbDocuments.Items.Clear()
            documents.Clear()
            cbxDocuments.Properties.ReadOnly = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lbDocuments_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDocuments.DoubleClick
        Try
            WaitCursor()
            FileOpen()
            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks out the selected document. If the stored ShowCheckoutForm option is false, a
    ''' check-out dialog with subfolders disabled supplies the options, and closing it aborts.
    ''' Otherwise the stored checkoutfileopen option is used, with no subfolders. The local i is
    ''' never assigned, so the first selected entry is used.
    ''' </summary>
    Private Sub miCheckOut_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckOut.ItemClick
        Dim blnSubFolder As Boolean = True
        Try
            Dim _CheckInCheckOut As New clsCheckInCheckout(False)

            '\\Used to set the checkout parameters
            Dim selectedItem As String
            Dim i As Short
            ' When ShowCheckoutForm ("do not show the dialog") is on, the stored options are used
            ' without asking.
            If getXml("ShowCheckoutForm") = False Then
                Dim objCheckOut As New frmCheckOut()
                objCheckOut.blnSubFld = False
                objCheckOut.blnFileCheckout = True
                objCheckOut.rbtnOpen.Enabled = True
                objCheckOut.ChkSubFolders.Checked = False
                objCheckOut.ChkSubFolders.Enabled = False
                If objCheckOut.blnClose = True Then
                    objCheckOut.Dispose()
                    Exit Sub
                End If
                objCheckOut.ShowDialog()
                If objCheckOut.blnClose = True Then
                    objCheckOut.Dispose()
                    Exit Sub
                End If
                If objCheckOut.rbtnOpen.SelectedIndex = 0 Then
                    _CheckInCheckOut.SetCheckoutParameter(objCheckOut.blnOpenFile, objCheckOut.blnSubFld, False)
                Else
                    _CheckInCheckOut.SetCheckoutParameter(objCheckOut.blnOpenFile, objCheckOut.blnSubFld, True)
                End If
                objCheckOut.Dispose()

            Else
                _CheckInCheckOut.SetCheckoutParameter(getXml("checkoutfileopen"), False, False)
            End If

            ' A one-row table in the ID, NAME, LINKTO shape that Checkout takes. For a shortcut
            ' the row carries the target id in both ID and LINKTO.
            Dim dsetSource As New DataTable    'stores the files to be checkedout
            Dim drowSource As DataRow 'stores the rows to be added in dsetSource
            dsetSource.Columns.Add(New DataColumn("ID"))
            dsetSource.Columns.Add(New DataColumn("NAME"))
            dsetSource.Columns.Add(New DataColumn("LINKTO"))
            selectedItem = documents(lbDocuments.SelectedIndices(i)).ToString.Substring(documents(lbDocuments.SelectedIndices(i)).ToString.LastIndexOf("\") + 1)
            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                selectedItem = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(selectedItem, "'", "''") & "'", False))
            End If
            If IsFileFolderExist(selectedItem) Then
                If Not IsCheckOut(selectedItem) Then
                    drowSource = dsetSource.NewRow
                    drowSource("ID") = selectedItem
                    drowSource("NAME") = lbDocuments.SelectedItem
                    drowSource("LINKTO") = selectedItem
                    ' On success only the icon changes, to variant 1 (checked out by the current
                    ' user). documents is left unchanged.
                    If _CheckInCheckOut.Checkout(drowSource) Then
                        lbDocuments.SelectedItem.ImageIndex = GetIconIDX(Path.GetExtension(lbDocuments.SelectedItem.ToString), 1, False)
                    End If
                Else
                    XtraMessageBox.Show(Message("A137"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Exit Sub

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A right-click first selects the item under the pointer, or does nothing on empty space. The
    ''' shortcut-resolved file id of the selected item is then tested. Check Out shows only when the
    ''' file is not checked out, Check In only when the current user holds it, and Request Check-In
    ''' only when another user holds it, and then the menu pops up.
    ''' </summary>
    Private Sub lbDocuments_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDocuments.MouseUp
        Dim checkIn As Boolean
        Dim checkOut As Boolean
        Dim checkedOutByOther As Boolean
        Dim currentFileId As String
        Dim lb_SelectedIndices(lbDocuments.SelectedIndices.Count) As Short
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                HitPoint.X = e.X
                HitPoint.Y = e.Y
                If lbDocuments.IndexFromPoint(HitPoint) >= 0 Then
                    lbDocuments.SetSelected(lbDocuments.IndexFromPoint(HitPoint), True)
                Else
                    Exit Sub
                End If

                Dim slc As DevExpress.XtraEditors.BaseListBoxControl.SelectedIndexCollection = lbDocuments.SelectedIndices
                currentFileId = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
                If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                    currentFileId = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(currentFileId, "'", "''") & "'", False))
                End If
                ' Each pass tests the same currentFileId, so the selection count does not change
                ' which flags are set.
                For i = 0 To slc.Count - 1
                    If IsCheckOut(currentFileId) Then
                        If IsCheckoutByMe(currentFileId) Then
                            checkIn = True
                        Else
                            checkedOutByOther = True
                        End If
                    Else
                        checkOut = True
                    End If
                Next
                If checkOut = True Then
                    miCheckOut.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    miCheckOut.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
                If checkIn = True Then
                    miCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    miCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
                If checkedOutByOther = True Then
                    miRequestCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Else
                    miRequestCheckIn.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                End If
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    Me.popupDocuments.ShowPopup(MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub miOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpen.ItemClick
        Try
            WaitCursor()
            FileOpen()
            DefaultCursorProf()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks the selected document back in with options from the check-in dialog. Cancel aborts,
    ''' and the dialog is disposed in Finally on every path. The version option comes from
    ''' blnCreateVersion rather than the dialog.
    ''' </summary>
    Private Sub miCheckIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCheckIn.ItemClick
        Dim dsetSource As DataTable
        Dim drowSource As DataRow
        Dim selectedItem As String
        Dim frmCheck As frmCheckin_new = Nothing

        Try
            Dim _CheckInCheckOut As New clsCheckInCheckout(True)
            frmCheck = New frmCheckin_new()
            frmCheck.ChkSubFolders.Checked = False
            frmCheck.ChkSubFolders.Enabled = False
            frmCheck.blnTaskin = True
            If frmCheck.ShowDialog(objMain) = DialogResult.Cancel Then
                Exit Sub
            End If

            '\\Used to set the checkin parameters
            _CheckInCheckOut.SetCheckinParameter(blnCreateVersion, frmCheck.blnChekinDel, frmCheck.blnCheckout, False)

            dsetSource = New DataTable    'stores the files to be checked in
            dsetSource.Columns.Add(New DataColumn("ID"))
            dsetSource.Columns.Add(New DataColumn("NAME"))
            dsetSource.Columns.Add(New DataColumn("SIZE"))
            dsetSource.Columns.Add(New DataColumn("LINKTO"))


            selectedItem = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
            If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                selectedItem = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(selectedItem, "'", "''") & "'", False))
            End If
            If IsFileFolderExist(selectedItem) Then
                Dim strPhyID As String = GetPath(selectedItem, "N")
                drowSource = dsetSource.NewRow
                drowSource("ID") = selectedItem
                drowSource("NAME") = lbDocuments.SelectedItem
                ' SIZE is read from container.filesize for the resolved id, so a shortcut's row
                ' carries the target's size.
                drowSource("SIZE") = objDB.cmdExecuteScalar("select filesize from container where fileid='" & Replace(selectedItem, "'", "''") & "'", False)
                drowSource("LINKTO") = selectedItem
                If _CheckInCheckOut.CheckIn(drowSource, False, -1) Then
                    ' If the dialog asked to keep the file checked out, the icon stays variant 1,
                    ' otherwise it returns to 0. When a version was created, EditHashTable is
                    ' given the directory of the resolved id path.
                    If frmCheck.chkCheckout.Checked = True Then
                        lbDocuments.SelectedItem.ImageIndex = GetIconIDX(Path.GetExtension(lbDocuments.SelectedItem.ToString), 1, False)
                    Else
                        lbDocuments.SelectedItem.ImageIndex = GetIconIDX(Path.GetExtension(lbDocuments.SelectedItem.ToString), 0, False)
                    End If
                    If blnCreateVersion = True Then
                        Dim arrPath As String()
                        arrPath = GetPath(selectedItem, "N").Split(">"c)
                        EditHashTable(Path.GetDirectoryName(arrPath(0)), True)
                    End If
                End If

            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            If Not frmCheck Is Nothing Then
                frmCheck.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Asks the holder of the first selected document to check it in. The holder comes from
    ''' checked_out_by, and the non-modal request form gets "listtext\fileid" as the item. The inner
    ''' Finally closes the reader even if reading the holder fails.
    ''' </summary>
    Private Sub miRequestCheckIn_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miRequestCheckIn.ItemClick
        Dim i As Short
        Try
            Dim slc As DevExpress.XtraEditors.BaseListBoxControl.SelectedIndexCollection = lbDocuments.SelectedIndices

            Dim param As ArrayList = New ArrayList
            Dim value As ArrayList = New ArrayList
            param.Add("fileid")
            Dim selectedItem As String = documents(lbDocuments.SelectedIndices(i)).ToString.Substring(documents(lbDocuments.SelectedIndices(i)).ToString.LastIndexOf("\") + 1)
            If IsFileFolderExist(selectedItem) Then
                Dim Item As String = CType(lbDocuments.Items(slc(i)), DevExpress.XtraEditors.Controls.ListBoxItem).ToString & "\" & documents(slc(i)).ToString.Substring(documents(slc(i)).ToString.LastIndexOf("\") + 1)
                value.Clear()
                value.Add(documents(slc(i)).ToString.Substring(documents(slc(i)).ToString.LastIndexOf("\") + 1))
                Dim fbCheckReader As FbDataReader = objDB.storeProcedureReader("checked_out_by", param, value)
                Try
                    fbCheckReader.Read()
                    Dim strCheckedOutBy As String = CStr(fbCheckReader!checkedoutby)
                    Dim frmCheckinRequested As frmRequestCheckIn = New frmRequestCheckIn(Item, strCheckedOutBy)
                    frmCheckinRequested.Show()
                Finally
                    fbCheckReader.Close()
                End Try
            Else
                XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the picker's new-cabinet/folder event to the shared NewCabinetFolder routine,
    ''' passing False as its third argument.
    ''' </summary>
    Private Sub objOpenVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objOpenVault.NewCabinetFolder
        Try
            NewCabinetFolder(blnIsFolder, strpath, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected document, after resolving a shortcut to its target id. A copy checked out
    ''' by the current user is opened from strCheckoutFilePath by name. Otherwise the stored file is
    ''' opened, either in the built-in PDF preview when useDVPDFView is set or through clsFile, and
    ''' an OPEN audit event is logged. No selection does nothing.
    ''' </summary>
    Private Function FileOpen(Optional ByVal blnOpenwith As Boolean = False)
        Dim ID As String, flg As Boolean = True
        Dim arrPath(1) As String
        Dim FileName As String
        Try

            If lbDocuments.SelectedIndex >= 0 Then
                ID = documents(lbDocuments.SelectedIndex).ToString.Substring(documents(lbDocuments.SelectedIndex).ToString.LastIndexOf("\") + 1)
                If lbDocuments.SelectedItem.ToString.EndsWith(".lnk") Then
                    ID = CStr(objDB.cmdExecuteScalar("select linkto from container where fileid='" & Replace(ID, "'", "''") & "'", False))
                End If
                If IsFileFolderExist(ID) Then
                    arrPath = GetPath(ID, "N").Split(">"c)
                    If IsCheckoutByMe(ID) Then
                        clsFile.FileOpen(strCheckoutFilePath.ToString() & "\" + arrPath(1).ToString, blnOpenwith, False, "")
                    Else

                        ' The stored file path is built the same way as in cmdAdd: strDocsPath,
                        ' the id part, and the extension of the name part.
                        FileName = strDocsPath & "\" & arrPath(0) & Path.GetExtension(arrPath(1))
                        Try
                            ' Any exception in this block, including the thumbnail query or the
                            ' preview, falls back to clsFile.FileOpen, so a file is still opened.
                            Dim arrthpath() As Byte = CType(objDB.cmdExecuteScalar("Select Thumbnail from container where fileid ='" & Replace(ID, "'", "''") & "'", False), Byte())
                            If useDVPDFView Then
                                Dim fileview As frmPreviewPdf
                                fileview = New frmPreviewPdf(FileName, 0, True)
                                fileview.ShowDialog()
                                fileview.Dispose()
                            Else
                                clsFile.FileOpen(FileName, blnOpenwith, True, "")
                            End If

                        Catch ex As Exception
                            clsFile.FileOpen(FileName, blnOpenwith, True, "")
                        End Try
                        ' The audit name is the file name without extension, which is the last
                        ' segment of the id part.
                        AddEvent(Path.GetFileNameWithoutExtension(FileName), AuditEvent.OPEN, False)
                    End If
                Else
                    XtraMessageBox.Show(Message("A156"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Keeps the list's tooltip set to the text of the item under the pointer, and clears it over
    ''' empty space.
    ''' </summary>
    Private Sub lbDocuments_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDocuments.MouseMove
        Try
            HitPoint.X = e.X
            HitPoint.Y = e.Y
            If lbDocuments.IndexFromPoint(HitPoint) >= 0 Then
                lbDocuments.ToolTip = CType(lbDocuments.Items(lbDocuments.IndexFromPoint(HitPoint)), DevExpress.XtraEditors.Controls.ListBoxItem).ToString
            Else
                lbDocuments.ToolTip = ""
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Due-date and reminder edits are flagged only once Load has cleared blnFormLoad, so the
    ''' values set from the task row are not counted.
    ''' </summary>
    Private Sub dtpDueDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpDueDate.EditValueChanged
        Try
            If Not blnFormLoad Then
                blnDueDateChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dtpReminderDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpReminderDate.EditValueChanged
        Try
            If Not blnFormLoad Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub dtpReminderTime_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpReminderTime.EditValueChanged
        Try
            If Not blnFormLoad Then
                blnReminderChanged = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes through a new clsTaskManipulation once for each grid control on the main window's
    ''' selected tab. It does nothing when that tab holds no grid.
    ''' </summary>
    Private Sub refreshDataSource()
        Try
            For Each ctl As Control In objMain.tcMain.SelectedTabPage.Controls
                If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
                    Dim taskmanipulation As New clsTaskManipulation()
                    taskmanipulation.RefreshDataSource()
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
