' Test form whose buttons each exercise one feature: opening the import dialog on a fixed file,
' starting a timer, queuing task reminder emails, building HTML alert bodies, showing the icon
' table in a card grid, saving email alert server settings, and hosting a ProfileProperties
' control fed with generated sample tables. Reminder alerts flow from AddTaskReminderAlerts into
' AddAlert, which queues one email and flags the task. Database calls take their arguments from
' the shared arrParam and arrValue lists, which each method rebuilds before use. profcont must be
' created by btnProfprop_Click before the buttons that call into it are clicked.
Imports GalbeRio.ModMain
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList.Nodes
Imports System.IO
Imports System.Net.Mail
Imports System.Data.OleDb

Namespace ZenvaVan
Public Class frmTempForm
    ''' <summary>
    ''' Set to True only when CreateEmailAlertBody catches an exception; nothing in this class reads
    ''' it.
    ''' </summary>
    Dim blnRollback As Boolean
    Dim dtSMTPsetting As DataTable
    Private RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
    ''' <summary>
    ''' Holds the most recently created ProfileProperties control; SimpleButton12, 13 and 14 call
    ''' into it, so btnProfprop must be clicked first.
    ''' </summary>
    Dim profcont As ProfileProperties
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal visible As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        ' The form is stored in MainModule.frmImport so other code can reach it, and kept off the
        ' taskbar because it is shown modally below.
        MainModule.frmImport = New frmAddFileFolder("FD00000001", False) : MainModule.frmImport.ShowInTaskbar = False
        Dim arrfiles As New ArrayList
        arrfiles.Add("C:\Temp\call me.png")
        ' The one-entry list is passed before ShowDialog so the dialog opens with that file
        ' already listed.
        MainModule.frmImport.AddFileFolder(arrfiles)
        MainModule.frmImport.ShowDialog()
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Dim intInterval As Integer
        ' TryParse rejects non-integer text and the OrElse rejects zero and negatives; for example
        ' "250" gives a 250 millisecond interval.
        If Not Integer.TryParse(TextBox1.Text.Trim, intInterval) OrElse intInterval < 1 Then
            TextBox1.Focus()
            MessageBox.Show("enter numeric value") : Exit Sub
        End If
        Timer1.Interval = intInterval
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Finds the task's owner, queues one reminder email if the owner's alert setting starts with
    ''' "T" and an email is found, then sets EMAILALERTFLG on the task; any exception is logged and
    ''' shown only when show_error is on.
    ''' </summary>
    Private Sub AddAlert(ByVal taskid As String, ByVal tasktitle As String)
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList

            Dim strOwnerId As String
            ' Ids starting "TR" or "RS" are looked up in taskrouting, any other prefix in task; an
            ' id shorter than two characters makes Substring throw, which lands in the Catch.
            If taskid.Substring(0, 2) = "TR" Or taskid.Substring(0, 2) = "RS" Then
                ' Single quotes are doubled so the id stays inside the SQL string literal.
                strOwnerId = objDB.cmdExecuteScalar("Select ownerid from taskrouting where taskid='" & taskid.Replace("'", "''") & "'", False).ToString
            Else
                strOwnerId = objDB.cmdExecuteScalar("Select ownerid from task where taskid='" & taskid.Replace("'", "''") & "'", False).ToString
            End If

            ' Only the first character is compared, so any setting beginning with "T" enables
            ' alerts; otherwise nothing is queued and no flag is set.
            If objDB.cmdExecuteScalar("Select substring(TASKEMAILALERT,1,1) from USERMASTER where USERID='" & strOwnerId.Replace("'", "''") & "'", False).ToString = "T" Then
                arrParam.Clear()
                arrValue.Clear()
                ' Names and values are appended in pairs so index n of arrParam always matches
                ' index n of arrValue.
                arrParam.Add("EMAILALERTID")
                arrValue.Add(System.Guid.NewGuid.ToString)

                arrParam.Add("EMAILFROM")
                arrValue.Add("abc@mail.example")

                arrParam.Add("EMAILTO")
                Dim strUserEmailId As String = objDB.cmdExecuteScalar("Select email from usermaster where userid='" & strOwnerId.Replace("'", "''") & "'", False).ToString
                ' "-1" is taken to mean no address; leaving here skips both the queue insert and
                ' the flag update.
                If strUserEmailId <> "-1" Then
                    arrValue.Add(strUserEmailId)
                Else
                    Exit Sub
                End If

                arrParam.Add("EMAILCC")
                ' CC and BCC go in as database NULL rather than empty text.
                arrValue.Add(DBNull.Value)
                arrParam.Add("EMAILBCC")
                arrValue.Add(DBNull.Value)

                arrParam.Add("EMAILSUBJECT")
                ' The subject is strDVTitleClient followed by "- Task Reminder", and the body is
                ' only the task title.
                arrValue.Add(strDVTitleClient & "- Task Reminder")

                arrParam.Add("EMAILBODY")
                arrValue.Add(tasktitle)

                objDB.storeProcedureNonQuery("ADDEMAILALERTQUEUE", arrParam, arrValue)

                ' The same prefix test as above, so the flag is written to the table the owner was
                ' read from.
                If taskid.Substring(0, 2) = "TR" Or taskid.Substring(0, 2) = "RS" Then
                    objDB.cmdExecuteNonQuery("Update TaskRouting set EMAILALERTFLG=1 where taskid='" & taskid.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("Update Task set EMAILALERTFLG=1 where taskid='" & taskid.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Loads the current user's candidate tasks from GETTASKSFOREMAILALERT and queues an alert for
    ''' each one due in the current minute.
    ''' </summary>
    Private Sub AddTaskReminderAlerts()
        Dim dt As New DataTable
        Dim i As Integer
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList

            arrParam.Add("userid")
            arrValue.Add(strUserId)

            objDB.storeProcedureDataTable("GETTASKSFOREMAILALERT", dt, arrParam, arrValue, Nothing)

            With dt
                For i = 0 To .Rows.Count - 1
                    ' AndAlso skips rows with a null date before comparing. Example: a date equal
                    ' to Today and remindertime " 09:30 " trimmed to "09:30" match when the clock
                    ' reads 09:30:45. Today carries a midnight time, so a stored date with a time
                    ' of day never matches. A null remindertime on a dated row throws, and the
                    ' Catch ends the loop for the remaining rows.
                    If dt.Rows(i)("reminderdate") IsNot DBNull.Value AndAlso (dt.Rows(i)("reminderdate") = Today And Trim(CType(dt.Rows(i)("remindertime"), String)) = Format(Now, "HH:mm")) Then
                        AddAlert(.Rows(i)("taskid"), .Rows(i)("tasktitle"))
                    End If
                Next
            End With

        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds one HTML section per distinct FILEPATH in dt, with a nested table listing each row's
    ''' USERNAME, EVENTTIME and EVENT. It then deletes the alert's events through
    ''' DELETEEMAILALERTEVENTS and returns the HTML. An empty table returns Nothing without
    ''' deleting; an exception sets blnRollback and returns "".
    ''' </summary>
    Private Function CreateEmailAlertBody(ByVal EmailAlertID As String, ByRef dt As DataTable) As String

        Try
            Dim arrParam, arrValue As ArrayList
            arrParam = New ArrayList
            arrValue = New ArrayList

            Dim strFILEPATH, strEVENTTIME, strUSERNME As String
            Dim strOUTPUT, headerbuildtext, bodybuildtext, footerbuildtext, spacetext As String

            If dt.Rows.Count > 0 Then

                ' Distinct gives each file exactly one section even when it has many event rows.
                Dim lstFilePath = From r In dt Select FILEPATH = r("FILEPATH") Distinct

                For Each strFILEPATH In lstFilePath

                    ' The name is the text after the last backslash: "C:\Docs\a.txt" gives
                    ' "a.txt". A path with no backslash gives index -1 + 1 = 0, so the whole path
                    ' is used.
                    headerbuildtext = "<tr><td colspan=3 align=left><b>Name: </b>" & strFILEPATH.Substring(strFILEPATH.LastIndexOf("\") + 1) & " <br><b>Path: &nbsp;</b>" & strFILEPATH & " </td></tr><tr><td><table width=100% cellspacing=0 border=1 align=Left style=""font-family: verdana; font-size: 100%;color: black""><tr bgcolor=#dddddd><td align=center>User</td><td align=center>Date & Time</td><td align=center>Event</td></tr>"

                    'Arranging Data for Each File In Respective Folder
                    Dim lstvalue = From s In dt Where s("FILEPATH") = strFILEPATH Select s

                    ' Resetting the body text for each file keeps one file's rows out of the next
                    ' section.
                    If Not lstvalue Is Nothing Then
                        bodybuildtext = ""
                        For Each dr As DataRow In lstvalue
                            bodybuildtext = bodybuildtext & "<tr>" & "<td>&nbsp; " & dr("USERNAME") & " &nbsp;</td>" & "<td>&nbsp; " & dr("EVENTTIME") & " &nbsp;</td>" & "<td>&nbsp; " & dr("EVENT") & " &nbsp;</td>" & "</tr>"
                        Next
                    End If
                    'Ending the table for this file
                    footerbuildtext = "</table> </td> </tr>"
                    spacetext = "<tr><td></br></td></tr>" 'This Condition is created to provide space between sections 
                    ' strOUTPUT starts as Nothing, which & treats as empty text, so the first
                    ' section begins the output.
                    strOUTPUT = strOUTPUT & headerbuildtext & bodybuildtext & footerbuildtext & spacetext
                Next

                'After Completion of BodyText. Delete Alert Record From EmailAlertQueue after copying its content to UserEmailAlertQueue
                arrParam.Add("EMAILALERTID")
                arrValue.Add(EmailAlertID)

                ' The delete runs only after every section is built, so an exception while
                ' building leaves the queued events in place.
                objDB.storeProcedureNonQuery("DELETEEMAILALERTEVENTS", arrParam, arrValue)
                Return strOUTPUT

            End If
        Catch ex As Exception
            blnRollback = True
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return ""
        End Try

    End Function

#Region "Sending Alert Email"
    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        Try
            Dim dt As New DataTable

            arrParam = New ArrayList
            arrValue = New ArrayList
            ' Reads the queued alerts through GET_EMAILALERTQUEUE with empty parameter lists.
            dt = objDB.storeProcedureDataTable("GET_EMAILALERTQUEUE", arrParam, arrValue, Nothing)


            If dt.Rows.Count > 0 Then
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


    Private Sub HyperLinkEdit1_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HyperLinkEdit1.OpenLink

    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        LoadSMTPSettings()
    End Sub

    Private Sub LoadSMTPSettings()
        Try


        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    Private Sub btnUseDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseDefault.Click
        ' Port 25 is the standard SMTP port.
        txtPortNo.Text = 25
    End Sub

    Private Sub frmTempForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            loadicon()
        Catch ex As Exception
            ' Load failures go to WriteLogServer, unlike the other handlers, which use WriteLog.
            WriteLogServer(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub loadicon()

        Dim dsicon As New DataSet

        Dim ImageCollection1 As New DevExpress.Utils.ImageCollection
        Try

            ' Every column of iconmaster is loaded, and PopulateColumns builds the card fields
            ' from the table schema, so the cards show whatever columns the table has.
            objDB.cmdDataset("select * from iconmaster", dsicon, Nothing)

            GridControl1.DataSource = dsicon.Tables(0)
            LayoutView1.PopulateColumns(dsicon.Tables(0))

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Sets GridControl1's height to fit every card without scrolling. Cards per width: each takes
    ''' 20 plus its left and right spacing plus 5. Example: spacing 2 on each side, 10 records and a
    ''' 150 pixel wide view give (22 + 2 + 5) * 10 = 290, and 290 / 150 rounds up to 2 rows. Height
    ''' is then rows times card height with top and bottom spacing, plus CardVertInterval twice per
    ''' row. Any exception is swallowed and the height stays unchanged.
    ''' </summary>
    Private Sub SetAutoHeight(ByVal view As Views.Layout.LayoutView)
        If view Is Nothing Then Return
        Dim viewInfo As Views.Layout.ViewInfo.LayoutViewInfo
        Try
            ' Scrolling is turned off because the height is meant to show all cards; the 20 pixel
            ' minimum width matches the 20 used in cardWidth below.
            view.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
            view.CardMinSize = New Size(20, 20)
            view.OptionsView.PartialCardWrapThreshold = view.CardMinSize.Width + 5
            viewInfo = TryCast(view.GetViewInfo(), Views.Layout.ViewInfo.LayoutViewInfo)
            If viewInfo.VisibleCards.Count > 0 Then
                Dim rowsCount As Short
                If viewInfo.Bounds.Width <> 0 Then
                    Dim cardWidth As Integer = 20 + viewInfo.VisibleCards(0).Spacing.Left
                    rowsCount = CType(Math.Ceiling(CType((cardWidth + viewInfo.VisibleCards(0).Spacing.Right + 5) * view.RowCount, Double) / viewInfo.Bounds.Width), Short)
                Else
                    ' A zero width would divide by zero, so one row is assumed.
                    rowsCount = 1
                End If

                GridControl1.Height = ((viewInfo.VisibleCards(0).Bounds.Height + viewInfo.VisibleCards(0).Spacing.Bottom + viewInfo.VisibleCards(0).Spacing.Top) * rowsCount) + view.CardVertInterval * rowsCount * 2
            Else
                ' With no visible cards the grid shrinks to a fixed 25 pixels.
                GridControl1.Height = 25
            End If

        Catch
        End Try
    End Sub

    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        SaveSMTPSettings()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Try


        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Function SaveSMTPSettings() As Boolean


    End Function

    ''' <summary>
    ''' Validates the inputs, saves the SMTP settings, then writes each alert flag in a fixed order;
    ''' it stops at the first failed write, so flags written before it stay saved.
    ''' </summary>
    Private Sub SimpleButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton6.Click
        Try
            If chkAlertExport.Checked = True Then
                ' The document count is only required when the export alert is checked; IsNumeric
                ' also accepts values such as "1.5".
                If txtExpDocCount.Text.Trim = "" Then
                    txtExpDocCount.Focus()
                    MessageBox.Show("enter document count") : Exit Sub
                End If

                If IsNumeric(txtExpDocCount.Text.Trim) = False Then
                    txtExpDocCount.Focus()
                    MessageBox.Show("enter numeric value") : Exit Sub
                End If
            End If

            ' A recipient address is required as soon as any alert type is checked.
            If chkAlertSchdBkp.Checked = True Or chkAlertOptimize.Checked Or chkAlertExport.Checked = True Or chkAlertResetPwd.Checked = True Or chkAlertServiceDown.Checked = True Or chkAlertOCR.Checked = True Then
                If txtTO.Text.Trim = "" Then
                    txtTO.Focus()
                    MessageBox.Show("enter email address") : Exit Sub
                End If
            End If

            'Save SMTP Setting
            If SaveSMTPSettings() = False Then MessageBox.Show("Error in saving STMP settings") : Exit Sub

            'Save Email Alert Flags

            Dim blnret As Boolean = UpdateAlertFlag("EMAILTO", txtTO.Text, System.DBNull.Value)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

            ' CType of a Boolean to String gives "True" or "False", which becomes TAGVAL. The
            ' count text is sent as TAGPARAM even when export is unchecked.
            blnret = UpdateAlertFlag("DOCEXPORT", CType(chkAlertExport.Checked, String), txtExpDocCount.Text)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

            blnret = UpdateAlertFlag("OCR", CType(chkAlertOCR.Checked, String), System.DBNull.Value)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

            blnret = UpdateAlertFlag("OPTIMIZATION", CType(chkAlertOptimize.Checked, String), System.DBNull.Value)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

            blnret = UpdateAlertFlag("RESETPWD", CType(chkAlertResetPwd.Checked, String), System.DBNull.Value)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

            ' Scheduled backup is the one flag whose TAGPARAM is a Boolean, the failure-only
            ' checkbox; the others send DBNull or text.
            blnret = UpdateAlertFlag("SCHDBKP", CType(chkAlertSchdBkp.Checked, String), chkAlertSchdBkpFailure.Checked)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

            blnret = UpdateAlertFlag("SERVICEDOWN", CType(chkAlertServiceDown.Checked, String), System.DBNull.Value)
            If blnret = False Then MessageBox.Show("Error in saving EmailAlert Flag") : Exit Sub

        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sends one TAGNAME, TAGVAL and TAGPARAM triple to UPDATESERVERSETTINGS; returns True on
    ''' success, or False after logging so the caller can stop.
    ''' </summary>
    Private Function UpdateAlertFlag(ByVal tagnm As String, ByVal tagval As String, ByVal tagparam As Object) As Boolean

        Try
            arrParam.Clear()
            arrValue.Clear()

            arrParam = New ArrayList
            arrValue = New ArrayList

            arrParam.Add("TAGNAME")
            arrValue.Add(tagnm)

            arrParam.Add("TAGVAL")
            arrValue.Add(tagval)

            arrParam.Add("TAGPARAM")
            ' tagparam is Object so it can carry text, a Boolean or DBNull.
            arrValue.Add(tagparam)

            objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)

            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    Private Sub PanelControl1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelControl1.Paint

    End Sub

    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click
        Dim GetIcon As New clsGetIcon
        ' Each click appends another icon to ImageList1, but the picture box always shows index 0,
        ' the first icon ever added.
        ImageList1.Images.Add(GetIcon.GetDefaultIcon("C:\Morgan", 0, True))

        PictureBox1.Image = ImageList1.Images(0)
    End Sub



    Private Sub SimpleButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton8.Click

    End Sub


    Private Sub SimpleButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton11.Click

    End Sub


    Private Sub XtraScrollableControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XtraScrollableControl1.Click

    End Sub

    ''' <summary>
    ''' Each click docks a new ProfileProperties control into PanelControl6 and repoints profcont at
    ''' it. Property and profile tables are built with the column names the control is given, filled
    ''' with sample rows, and handed over with "PF0001", the first generated profile id.
    ''' </summary>
    Private Sub btnProfprop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProfprop.Click
        profcont = New ProfileProperties
        PanelControl6.Controls.Add(profcont)
        profcont.Dock = DockStyle.Fill
        Dim dtprofile, dtproperty As New DataTable
        Dim cols() As DataColumn
        Dim colread(4) As DataColumn
        colread(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
        colread(1) = New DataColumn("PROPERTYNAME", Type.GetType("System.String"))
        colread(2) = New DataColumn("REQUIREDFIELD", Type.GetType("System.Boolean"))
        colread(3) = New DataColumn("PROPERTYVALUE", Type.GetType("System.String"))
        colread(4) = New DataColumn("DATATYPE", Type.GetType("System.String"))
        dtproperty.Columns.AddRange(colread)
        cols = New DataColumn(2) {}
        cols(0) = New DataColumn("PROFILENAME", Type.GetType("System.String"))
        cols(1) = New DataColumn("PROFILEID", Type.GetType("System.String"))
        dtprofile.Columns.AddRange(cols)
        adddata(dtprofile, dtproperty)

        profcont.assigndataset(dtprofile, dtproperty, True, "PF0001")
        profcont.AllowEdit = True

    End Sub

    ''' <summary>
    ''' Fills five property rows PR0001 to PR0005 and four profile rows PF0001 to PF0004; the ids
    ''' are "PR000" or "PF000" plus the loop number.
    ''' </summary>
    Private Sub adddata(ByRef dtprof As DataTable, ByRef dtprop As DataTable)
        Dim dr As DataRow
        For i As Short = 1 To 5
            dr = dtprop.NewRow
            dr.Item("PROPERTYID") = "PR000" & i
            dr.Item("PROPERTYNAME") = "Property-" & i
            ' The text "False" is converted to the Boolean type of the REQUIREDFIELD column when
            ' assigned.
            dr.Item("REQUIREDFIELD") = "False"
            dr.Item("PROPERTYVALUE") = "Propertyvalue " & i
            dr.Item("DATATYPE") = "TEXT"
            dtprop.Rows.Add(dr)
        Next
        ' AcceptChanges marks the rows as unchanged, so the control receives them as original data
        ' rather than as new rows.
        dtprop.AcceptChanges()

        Dim drprof As DataRow
        For i As Short = 1 To 4
            drprof = dtprof.NewRow
            drprof.Item("PROFILEID") = "PF000" & i
            drprof.Item("PROFILENAME") = "Profile Name " & i
            dtprof.Rows.Add(drprof)

        Next
        dtprof.AcceptChanges()
    End Sub

    Private Sub SimpleButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton13.Click
        ' profcont is Nothing until btnProfprop is clicked, and with no Try block the call then
        ' raises a NullReferenceException.
        profcont.Cancel_prop()
    End Sub

    Private Sub SimpleButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton12.Click
        profcont.save_Property()
    End Sub

    Private Sub btnRedSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedSize.Click
        ' Each click narrows the panel by 10 pixels and keeps its height; the docked profile
        ' control shrinks with it.
        PanelControl6.Size = New Size(PanelControl6.Size.Width - 10, PanelControl6.Size.Height)
    End Sub

    Private Sub SimpleButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton14.Click
        profcont.Show_lkpProfile = True
    End Sub

    Private Sub chkAlertResetPwd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlertResetPwd.CheckedChanged

    End Sub


End Class
End Namespace
