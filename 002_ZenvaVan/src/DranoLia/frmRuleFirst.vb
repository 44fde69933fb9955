' Lists the current mail user's rules in a grid and lets the user add, edit, delete, enable or
' disable them; the filter combo box picks incoming (I_O = 0) or outgoing (I_O = 1) rules.
' Incoming and outgoing both refill the shared "Rules" table in myDataset, bind it to the grid,
' show the status column as a check box and enable Edit/Delete only when rows exist. Add and edit
' open frmRuleWizard modally and reload the current list on OK. Handlers that change rules count
' the user's enabled incoming rules and call UPDATEOLUSER when that count starts from or drops to
' zero: INTID 1 with the current time, or INTID 2 with null values. Every handler logs exceptions
' and shows them only when SHOW_ERROR is set.
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Utils
Namespace DranoLia
Public Class frmRuleFirst
    Inherits System.Windows.Forms.Form
    Dim myTable As DataTable
    ''' <summary>
    ''' Check-box editor built in Load and put on the status column; WithEvents lets cbxEnable_Click
    ''' handle its clicks.
    ''' </summary>
    Dim WithEvents cbxEnable As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Shared by Incoming and outgoing, which clear it before each refill so only one rule list is
    ''' held at a time.
    ''' </summary>
    Dim myDataset As DataSet = New DataSet()
    Public Sub New()
        MyBase.New()

        ' An empty user name falls back to "mailuser", so every user-filtered query below has a
        ' name to match.
        If olUserName = "" Then
            olUserName = "mailuser"
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Private Function"

    ''' <summary>
    ''' Builds an empty table with three string columns named after grid columns; on an exception it
    ''' logs and returns Nothing, because GridTable is never assigned.
    ''' </summary>
    Private Function GridTable()

        Dim dataTa As DataTable = New DataTable()
        Dim cols(3) As DataColumn

        Try

            cols(0) = New DataColumn("gcRuleName", System.Type.GetType("System.String"))
            cols(1) = New DataColumn("gcRuleEnable", System.Type.GetType("System.String"))
            cols(2) = New DataColumn("gcRuleId", System.Type.GetType("System.String"))

            dataTa.Columns.AddRange(cols)

            GridTable = dataTa

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function
#End Region

#Region "Incoming mail rule binding"
    Public Sub Incoming()
        Try
            ' Clear removes the old rows so the refill below does not append to the previous list.
            myDataset.Clear()


            ' I_O = 0 selects incoming rules; single quotes in the user name are doubled so the
            ' name stays inside the SQL literal.
            objDB.cmdDataset("select RuleName,RuleStatus,Ruleid from RuleMaster where I_O = 0 AND OlUserName='" & Replace(olUserName, "'", "''") & "'", myDataset, "Rules")
            gcMain.DataSource = myDataset.Tables("Rules")

            ' Edit and Delete act on the focused row, so they are turned off when the list is
            ' empty.
            If myDataset.Tables("Rules").Rows.Count > 0 Then
                Me.btnEdit.Enabled = True
                Me.btnDelete.Enabled = True

            Else
                Me.btnEdit.Enabled = False
                Me.btnDelete.Enabled = False


            End If

            ' Runs on every reload so the status column (index 1) keeps showing the check-box
            ' editor after rebinding.
            Me.gcMain.RepositoryItems.Add(Me.cbxEnable)
            Me.gvMain.Columns.Item(1).ColumnEdit = Me.cbxEnable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Outgoing mail rule binding"
    Public Sub outgoing()
        Try
            myDataset.Clear()

            ' Same query as Incoming but with I_O = 1 for outgoing rules.
            objDB.cmdDataset("select RuleName,RuleStatus,Ruleid from RuleMaster where I_O = 1 AND OlUserName='" & Replace(olUserName, "'", "''") & "'", myDataset, "Rules")

            gcMain.DataSource = myDataset.Tables("Rules")

            If myDataset.Tables("Rules").Rows.Count > 0 Then
                Me.btnEdit.Enabled = True
                Me.btnDelete.Enabled = True

            Else
                Me.btnEdit.Enabled = False
                Me.btnDelete.Enabled = False


            End If

            Me.gcMain.RepositoryItems.Add(Me.cbxEnable)
            Me.gvMain.Columns.Item(1).ColumnEdit = Me.cbxEnable

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Calls UPDATEOLUSER with INTID 1, the user name, an empty MAXENTRYID and the current time;
    ''' the two lists pair names and values by position, so their order must match.
    ''' </summary>
    Public Sub SetMaxOutlookDate()
        Try

            Dim sSearchStrings, sSearchValues As ArrayList
            sSearchStrings = New ArrayList
            sSearchValues = New ArrayList


            sSearchStrings.Add("UserName")
            sSearchStrings.Add("MAXENTRYID")
            sSearchStrings.Add("MAXDATE")
            sSearchStrings.Add("INTID")

            sSearchValues.Add(olUserName)
            sSearchValues.Add("")
            sSearchValues.Add(Now)
            sSearchValues.Add(1)

            objDB.storeProcedureNonQuery("UPDATEOLUSER", sSearchStrings, sSearchValues)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "All button click event"
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim objRuleWizard As frmRuleWizard
        Try
            ' Drops TopMost before opening the wizard so this form does not stay above the dialog.
            Me.TopMost = False

            Dim olUser As Integer
            Dim test As Integer
            ' Makes sure the user has a row in OutlookUserMaster before a rule is added for them.
            olUser = CInt(objDB.cmdExecuteScalar("select count(UserName) from OutlookUserMaster where UserName='" & Replace(olUserName, "'", "''") & "'", False))

            If olUser = 0 Then
                objDB.cmdExecuteNonQuery("Insert into OutlookUserMaster(UserName) values('" & Replace(olUserName, "'", "''") & "')", Nothing, Nothing)
            End If
            ' Counted before the wizard opens: if the user has no enabled incoming rules now (test
            ' = 0), SetMaxOutlookDate runs after a successful add.
            test = CInt(objDB.cmdExecuteScalar("Select count(RuleId) from RuleMaster where I_O = 0 and RuleStatus = 1 and oluserName= '" & Replace(olUserName, "'", "''") & "'", False))

            ' The wait dialog covers only the wizard's construction and is disposed before the
            ' wizard is shown.
            Dim wd As WaitDialogForm
            wd = New WaitDialogForm()
            wd.Show()

            ' Index 0 means incoming and 1 outgoing, matching the I_O values used in the queries.
            objRuleWizard = New frmRuleWizard(True, CType(Me.cbFilter.SelectedIndex, Short))

            wd.Dispose()

            ' Lets pending window messages run after the wait dialog closes, before the modal
            ' wizard takes over.
            System.Windows.Forms.Application.DoEvents()

            objRuleWizard.Text = "Rule Wizard [Add]"
            If objRuleWizard.ShowDialog() = DialogResult.OK Then
                If Me.cbFilter.SelectedIndex = 0 Then
                    Incoming()
                Else
                    outgoing()
                End If

                If test = 0 Then
                    SetMaxOutlookDate()
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If


        Finally
            ' Disposes the wizard even when showing it or reloading fails; it is still Nothing if
            ' construction threw.
            If objRuleWizard IsNot Nothing Then
                objRuleWizard.Dispose()
            End If
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmRuleFirst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - Rule Wizard"
            ' The editor must exist before SelectedIndex is set below, because that fires
            ' SelectedIndexChanged, which loads the list and attaches cbxEnable.
            Me.cbxEnable = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            Me.cbxEnable.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            Me.cbxEnable.ValueChecked = "1"
            Me.cbxEnable.ValueUnchecked = "0"
            ' Database "1"/"0" map to checked/unchecked; a DBNull status is shown unchecked rather
            ' than grayed.
            Me.cbxEnable.ValueGrayed = System.DBNull.Value

            Me.cbFilter.SelectedIndex = 0

            ' The column settings below rely on the columns the grid has after the load triggered
            ' above.
            Me.gvMain.Columns.Item(0).OptionsColumn.AllowEdit = False

            Me.gvMain.Columns.Item(0).Caption = "Rule Name"
            Me.gvMain.Columns.Item(1).Caption = "Enabled"
            ' Hides the Ruleid column; its value is still read for updates and deletes.
            Me.gvMain.Columns.Item(2).VisibleIndex = -1

            Me.gvMain.Columns.Item(0).Width = 275
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cbFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFilter.SelectedIndexChanged
        Try
            If Me.cbFilter.SelectedIndex = 0 Then
                Incoming()
            Else
                outgoing()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cbxEnable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxEnable.Click
        Try
            ' Acts only when the focused column is RuleStatus; the field-name comparison ignores
            ' case.
            If StrComp(Me.gvMain.FocusedColumn.FieldName, "RULESTATUS", CompareMethod.Text) = 0 Then

                Dim cur_value As String
                ' Treated as the status before the click: "1" leads to disabling the rule,
                ' anything else to enabling it.
                cur_value = CStr(Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(1)))

                Dim test As Integer
                ' Number of the user's enabled incoming rules, read before this change is saved.
                test = CInt(objDB.cmdExecuteScalar("Select count(RuleId) from RuleMaster where I_O = 0 and RuleStatus = 1 and oluserName= '" & Replace(olUserName, "'", "''") & "'", False))

                If StrComp(cur_value, "1", CompareMethod.Text) = 0 Then
                    ' With test = 1 in the incoming view, this rule is the last enabled incoming
                    ' one; disabling it leaves zero, so UPDATEOLUSER gets INTID 2 with null date
                    ' and entry id.
                    If test = 1 AndAlso Me.cbFilter.SelectedIndex = 0 Then
                        Dim sSearchStrings, sSearchValues As ArrayList

                        sSearchStrings = New ArrayList
                        sSearchValues = New ArrayList

                        sSearchStrings.Add("USERNAME")
                        sSearchStrings.Add("MAXDATE")
                        sSearchStrings.Add("MAXENTRYID")
                        sSearchStrings.Add("INTID")

                        sSearchValues.Add(olUserName)
                        sSearchValues.Add(System.DBNull.Value)
                        sSearchValues.Add(System.DBNull.Value)
                        sSearchValues.Add(2)

                        objDB.storeProcedureNonQuery("UPDATEOLUSER", sSearchStrings, sSearchValues)
                    End If


                    ' Writes the new status into the bound table so the grid matches, then saves
                    ' it to the row matched by rule name, rule id and user.
                    Me.myDataset.Tables("Rules").Rows(Me.gvMain.FocusedRowHandle).Item(1) = "0"
                    objDB.cmdExecuteNonQuery("Update RuleMaster set RuleStatus= '0' where RuleName= '" & Replace(Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(0)).ToString, "'", "''") & "' and Ruleid='" & Replace(Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(2)).ToString, "'", "''") & "' and Olusername = '" & Replace(olUserName, "'", "''") & "'", Nothing, Nothing)
                Else

                    ' Enabling while no incoming rule is enabled (test = 0) stamps the current
                    ' time through SetMaxOutlookDate first.
                    If test = 0 Then
                        SetMaxOutlookDate()
                    End If

                    Me.myDataset.Tables("Rules").Rows(Me.gvMain.FocusedRowHandle).Item(1) = "1"
                    objDB.cmdExecuteNonQuery("Update RuleMaster set RuleStatus= '1' where RuleName= '" & Replace(Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(0)).ToString, "'", "''") & "' and Ruleid='" & Replace(Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(2)).ToString, "'", "''") & "' and Olusername = '" & Replace(olUserName, "'", "''") & "'", Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try

            ' The No button is the default, so pressing Enter keeps the rule.
            If XtraMessageBox.Show(Message("A14") & " rule ?", strDVTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If

            Dim test As Integer
            ' This count covers every row of RuleMaster. At exactly one, only the user's
            ' OUTLOOKUSERMASTER row is deleted, and flg skips the RuleMaster delete below.
            test = CInt(objDB.cmdExecuteScalar("Select count(RuleId) from RuleMaster", False))
            Dim flg As Boolean
            If test = 1 Then
                objDB.cmdExecuteNonQuery("Delete from OUTLOOKUSERMASTER where username='" & Replace(olUserName, "'", "''") & "'", Nothing, Nothing)
                flg = True
            End If

            If flg = False Then

                objDB.cmdExecuteNonQuery("Delete from RuleMaster where Ruleid='" & Replace(Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(2)).ToString, "'", "''") & "' and Olusername = '" & Replace(olUserName, "'", "''") & "'", Nothing, Nothing)

                ' Recounted after the delete: if no enabled incoming rules remain, UPDATEOLUSER
                ' runs with INTID 2 and null values.
                test = CInt(objDB.cmdExecuteScalar("Select count(RuleId) from RuleMaster where I_O = 0 and RuleStatus = 1 and oluserName= '" & Replace(olUserName, "'", "''") & "'", False))

                If test = 0 Then

                    Dim sSearchStrings, sSearchValues As ArrayList

                    sSearchStrings = New ArrayList
                    sSearchValues = New ArrayList

                    sSearchStrings.Add("USERNAME")
                    sSearchStrings.Add("MAXDATE")
                    sSearchStrings.Add("MAXENTRYID")
                    sSearchStrings.Add("INTID")

                    sSearchValues.Add(olUserName)
                    sSearchValues.Add(System.DBNull.Value)
                    sSearchValues.Add(System.DBNull.Value)
                    sSearchValues.Add(2)

                    objDB.storeProcedureNonQuery("UPDATEOLUSER", sSearchStrings, sSearchValues)

                End If

            End If

            ' Reloads whichever list is selected so the grid and button states reflect the delete.
            If Me.cbFilter.SelectedIndex = 0 Then
                Incoming()
            Else
                outgoing()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            Me.TopMost = False
            Dim wd As WaitDialogForm
            wd = New WaitDialogForm()
            wd.Show()

            ' The edit wizard gets the focused rule's name plus the direction index; edit mode is
            ' chosen by False.
            Dim objRuleWizard As New frmRuleWizard(False, Me.gvMain.GetRowCellValue(Me.gvMain.FocusedRowHandle, Me.gvMain.Columns(0)).ToString, CType(Me.cbFilter.SelectedIndex, Short))

            wd.Dispose()

            objRuleWizard.Text = "Rule Wizard [Edit]"
            If objRuleWizard.ShowDialog() = DialogResult.OK Then
                If Me.cbFilter.SelectedIndex = 0 Then
                    Incoming()
                Else
                    outgoing()
                End If
            End If

            objRuleWizard.Dispose()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If SHOW_ERROR = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


End Class
End Namespace
