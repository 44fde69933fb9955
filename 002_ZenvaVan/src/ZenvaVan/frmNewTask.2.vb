' Builds the DevExpress form for creating or opening a task and for showing the documents attached
' to it. The main constructor stores the task type, new-task flag, id, name, status and reminder
' origin in shared variables, then turns a layout view into a grid of small icon cards bound to
' the dtDoc table. AddDocs is the only place in this code that adds rows to dtDoc. Each row also
' gets a matching item in the imgflagVgd editor, so the SrNo card can draw the file's icon and
' name. The second constructor splits a list of document ids and passes each one through AddDocs.
' AdjustComponent shows or hides panels by task kind, then sizes and centers the form.
Imports System.IO
Imports GalbeRio.ModMain
Imports DevExpress.XtraEditors


Namespace ZenvaVan
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents objOpenVault As OpenVault.frmOpenvault
    ''' <summary>
    ''' Editor for the SrNo column. Its items map each SrNo value to a caption (the file name) and
    ''' an image index, so a card shows an icon and a name instead of a number.
    ''' </summary>
    Private WithEvents imgflagVgd As New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox

    Dim dt As New DataTable
    Dim dtDoc As New DataTable
    Dim dsetTask As New DataSet
    Dim TaskMember As New ArrayList
    Dim TaskMemberId As New Collection
    Dim MemberName As New ArrayList
    Dim userid As New ArrayList
    Dim username As New ArrayList
    Dim chUserNoteFlag As Char = "N"
    Dim chOwnerNoteFlag As Char = "N"
    Dim chNewTaskFlag As Char = "N"
    Dim HitPoint As New Point

    ''' <summary>
    ''' Holds the file names added to an existing task. AddDocs appends here only when blnNewTask is
    ''' False and its added argument is True.
    ''' </summary>
    Dim EventAddDocList As New ArrayList
    Dim EventRemoveDocList As New ArrayList


    Sub New(ByVal TaskType As String, ByVal NewTask As Boolean, Optional ByVal TaskId As String = Nothing, Optional ByVal userORownerName As String = Nothing, Optional ByVal status As Char = "C", Optional ByVal blnTaskReminder As Boolean = False)

        Try
            strTaskType = TaskType
            blnNewTask = NewTask
            strTaskId = TaskId
            strUserOROwnerName = userORownerName
            blnFormLoad = True
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Columns of dtDoc: Icon is an image index, FileName the bare name, FileNamePath the
            ' name as passed, FilePath the folder id, and SrNo the running counter that keys the
            ' imgflagVgd items.
            dtDoc.Columns.Add("Icon", Type.GetType("System.Int32"))
            dtDoc.Columns.Add("FileName", Type.GetType("System.String"))
            dtDoc.Columns.Add("FileNamePath", Type.GetType("System.String"))
            dtDoc.Columns.Add("FilePath", Type.GetType("System.String"))
            dtDoc.Columns.Add("SrNo", Type.GetType("System.Int32"))

            ' Icon values from GetIconIDX are used as indexes into objMain.imglstMain.
            imgflagVgd.SmallImages = objMain.imglstMain
            gdIcon.RepositoryItems.Add(imgflagVgd)
            gdIcon.DataSource = dtDoc
            ' PopulateColumns creates one column per dtDoc column in order, so SrNo is index 4.
            ' The lines further down that hide indexes 0 to 3 leave only SrNo visible.
            layoutIcon.PopulateColumns(dtDoc)
            layoutIcon.OptionsSelection.MultiSelect = True
            layoutIcon.CardHorzInterval = 0
            layoutIcon.CardVertInterval = 0
            layoutIcon.Appearance.ViewBackground.BackColor = pnlTaskAssignee.BackColor
            layoutIcon.Appearance.Card.BackColor = pnlTaskAssignee.BackColor()
            layoutIcon.TemplateCard.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 1, 1, 1)
            layoutIcon.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
            imgflagVgd.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            ' Fixed 100x17 cards with zero spacing, together with MultiRow mode, make the
            ' documents wrap as a compact grid of one-line entries.
            layoutIconCard.Size = New Size(100, 17)
            layoutIcon.Columns("SrNo").LayoutViewField.TextVisible = False
            layoutIcon.Columns("SrNo").LayoutViewField.AllowHotTrack = True
            layoutIcon.Columns("SrNo").LayoutViewField.Padding = New DevExpress.XtraLayout.Utils.Padding(0)
            layoutIcon.Columns("SrNo").LayoutViewField.MinSize = New Size(100, 17)
            layoutIcon.Columns("SrNo").LayoutViewField.MaxSize = New Size(100, 17)
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns("SrNo").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            layoutIcon.Columns("SrNo").OptionsFilter.AllowFilter = True
            layoutIcon.Columns("SrNo").OptionsFilter.AllowAutoFilter = True
            layoutIcon.Columns("SrNo").OptionsColumn.AllowFocus = True
            layoutIcon.Columns("SrNo").ColumnEdit = imgflagVgd
            layoutIcon.Columns("SrNo").LayoutViewField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            layoutIcon.OptionsFilter.AllowFilterEditor = False
            layoutIcon.Columns(1).Visible = False
            layoutIcon.Columns(2).Visible = False
            layoutIcon.Columns(3).Visible = False
            layoutIcon.Columns(0).Visible = False
            layoutIcon.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Auto
            layoutIcon.CardMinSize = New Size(100, 17)
            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width
            imgflagVgd.ReadOnly = True
            ' Removing the first button takes away the drop-down arrow, so the read-only editor
            ' draws only the image and caption.
            imgflagVgd.Buttons.RemoveAt(0)

            chStatus = status
            fromTaskReminder = blnTaskReminder
        Catch ex As Exception
            ' Unlike the other handlers, this catch only shows the error when show_error is True
            ' and writes nothing to the log.
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try



    End Sub
    Sub New(ByVal TaskType As String, ByVal DocumentsId As String)
        ' Chains to the main constructor with NewTask True, so the form opens as a new task with
        ' the listed documents already attached.
        Me.New(TaskType, True)
        Try

            Dim result() As String

            Dim fileID As String

            ' An empty DocumentsId still yields one empty element, which is passed on to GetPath.
            result = DocumentsId.Split(",")

            For i As Integer = 0 To result.Length - 1
                ' The GetPath result is split at ">": the text before it becomes the folder id
                ' with a leading backslash, and the text after it becomes the file name. For
                ' example, "12>docs\a.txt" becomes AddDocs("docs\a.txt", "\12", False). If there
                ' is no ">", Substring(0, -1) throws, and the catch ends the loop for the
                ' remaining ids.
                fileID = GetPath(result(i), "N")
                ' Passing added False keeps these starting documents out of EventAddDocList.
                Call AddDocs(fileID.Substring(fileID.IndexOf(">") + 1), "\" & fileID.Substring(0, fileID.IndexOf(">")), False)
            Next
            chStatus = "C"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    '<return>
    'Add Files in Layout Grid Files
    '</return>
    Private Sub AddDocs(ByVal Filename As String, ByVal folderId As String, Optional ByVal added As Boolean = False)
        Try
            Dim item As DevExpress.XtraEditors.Controls.ImageComboBoxItem
            Dim ext As String
            ' The extension keeps its dot and starts at the last dot, so "report.v1.pdf" gives
            ' ".pdf". A name with no dot uses the fixed fallback string instead.
            If (InStr(Filename, ".") > 0) Then
                ext = Filename.Substring(Filename.LastIndexOf("."))
            Else
                ext = "Marlow"
            End If

            ' The prefix is stripped before FileName and FileNamePath are derived, so neither
            ' column contains it.
            If Filename.StartsWith("Melranex\") Then
                ' Replace removes every occurrence of "Melranex\", not just a leading one.
                Filename = Filename.Replace("Melranex\", "")
            End If
            ' The id checked is the last segment of folderId after its final backslash, so "\12"
            ' gives "12".
            If IsCheckOut(folderId.Substring(folderId.LastIndexOf("\") + 1)) = True Then

                ' The checkout state picks the icon variant: 1 when IsCheckoutByMe is True, 2 when
                ' the file is checked out otherwise, and GetIconIDX's default when it is not
                ' checked out at all.
                If IsCheckoutByMe(folderId.Substring(folderId.LastIndexOf("\") + 1)) = True Then
                    dr = dtDoc.NewRow
                    dr("Icon") = GetIconIDX(ext, 1, False)
                    dr("FileName") = System.IO.Path.GetFileName(Filename)
                    dr("FileNamePath") = Filename
                    dr("FilePath") = folderId
                    dr("SrNo") = iconCounter
                    dtDoc.Rows.Add(dr)
                Else
                    dr = dtDoc.NewRow
                    dr("Icon") = GetIconIDX(ext, 2, False)
                    dr("FileName") = System.IO.Path.GetFileName(Filename)
                    dr("FileNamePath") = Filename
                    dr("FilePath") = folderId
                    dr("SrNo") = iconCounter
                    dtDoc.Rows.Add(dr)
                End If
            Else
                dr = dtDoc.NewRow
                dr("Icon") = GetIconIDX(ext)
                dr("FileName") = System.IO.Path.GetFileName(Filename)
                dr("FileNamePath") = Filename
                dr("FilePath") = folderId
                dr("SrNo") = iconCounter
                dtDoc.Rows.Add(dr)
            End If
            ' The shared counter goes up after every row, which keeps SrNo values distinct for as
            ' long as it is not reset.
            iconCounter = iconCounter + 1
            ' The combo item copies the new row's FileName, SrNo and Icon. This is the link that
            ' lets the SrNo card show the file's name and picture.
            item = New DevExpress.XtraEditors.Controls.ImageComboBoxItem(dr("FileName").ToString(), CInt(dr("SrNo")), CInt(dr("Icon")))
            imgflagVgd.Items.Add(item)
            If blnNewTask = False And added = True Then
                EventAddDocList.Add(System.IO.Path.GetFileName(Filename))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub
    Private Sub AdjustComponent()
        Try
            ' For an existing task, the allocation group is hidden; for Task Out and Task In, the
            ' next-action group is moved into its place. For a new task, types other than Task Out
            ' and Personal get only the common hides.
            Select Case blnNewTask
                Case False
                    gbxTaskAllocation.Visible = False
                    Select Case strTaskType
                        Case "Task Out"
                            gbxTaskRecurrence.Visible = False
                            pnlTaskAssignor.Visible = True
                            pnlTaskAssignee.Visible = False
                            grpNextAction.Visible = True
                            chkMarkDonePersonal.Visible = False
                            pnlRecc.Visible = False
                            grpNextAction.Location = gbxTaskAllocation.Location
                        Case "Task In"
                            pnlTaskAssignor.Visible = False
                            pnlTaskAssignee.Visible = True
                            gbxReminder.Visible = False
                            gbxTaskRecurrence.Visible = False
                            chkMarkDonePersonal.Visible = False
                            pnlReminaderMain.Visible = False
                            pnlRecc.Visible = False
                            pnlRecc.Visible = False
                            grpNextAction.Location = gbxTaskAllocation.Location
                        Case "Personal"
                            pnlTaskAssignee.Visible = False
                            grpNextAction.Visible = False
                            gbxNotesEvents.Visible = False
                            lblAssignby.Visible = False
                            chkMarkDonePersonal.Visible = True
                            pnlAlloc.Visible = False
                            pnlNotes.Visible = False
                            btnAddnotes.Visible = False
                    End Select
                Case True
                    lblAssignby.Visible = False
                    chkMarkDonePersonal.Visible = False
                    pnlNotes.Visible = False
                    btnAddnotes.Visible = False
                    Select Case strTaskType
                        Case "Task Out"
                            gbxTaskRecurrence.Visible = False
                            grpNextAction.Visible = False
                            gbxNotesEvents.Visible = False
                            pnlTaskAssignor.Visible = True
                            pnlTaskAssignee.Visible = False
                            pnlRecc.Visible = False
                        Case "Personal"
                            gbxTaskAllocation.Visible = False
                            pnlTaskAssignor.Visible = True
                            pnlTaskAssignee.Visible = False
                            grpNextAction.Visible = False
                            gbxNotesEvents.Visible = False
                            pnlAlloc.Visible = False
                            pnlNotes.Visible = False
                            btnAddnotes.Visible = False

                    End Select


            End Select
            ' The height is computed after the visibility changes and fits the form to the bottom
            ' of the button panel plus a 30 pixel margin.
            Me.Height = pnlButton.Top + pnlButton.Height + 30
            ' The form is centered in the primary screen's working area; the Double result is
            ' converted to Integer on assignment. For example, a 1920 width and an 800 form width
            ' give a Left of 560.
            Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
            Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

#Region "Reminder"
    Private Sub cbxReminder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxReminder.CheckedChanged
        Try
            ' Checking the box enables the panel and seeds date and time with the current moment.
            ' Unchecking it clears both values to Nothing, so no earlier reminder value remains.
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
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Reccurance"
    Private Sub cbxRepeatTask_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxRepeatTask.CheckedChanged
        Try
            ' Recurrence choices are editable only while the repeat box is checked. Their values
            ' are kept, not cleared, when it is unchecked.
            If cbxRepeatTask.Checked = True Then
                rbtnTaskRecurrence.Enabled = True
            Else
                rbtnTaskRecurrence.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
End Namespace
