' Lets a user create or edit one mail-filtering rule: a name, an AND/OR choice, a grid of criteria
' (attribute, condition, value) and two actions that copy either the mail or its attachment to a
' chosen folder. Load reads the user id from the registry. In add mode it builds empty grids; in
' edit mode it reads RuleMaster, RuleCon and RuleAction for the named rule, and the two GridTable
' overloads build the DataTables behind gcRules and gcActions. The CustomRowCellEdit handlers pick
' an editor for each cell, CustomDrawCell lays the two "..." buttons over the action grid, and
' those buttons fill mailPath/attPath and strFolder1/strFolder2 through a folder browser and a
' profile dialog. btnOk_Click validates all of this and writes rule, action, profile and criteria
' rows inside one transaction. Load must run first, because RuleId, mytable and the editors it
' creates are shared by every later handler.
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DranoLia
Imports System.IO
Namespace DranoLia
''' <summary>
''' Shown once per rule, either for adding or for editing; the caller learns of a successful save
''' through DialogResult.OK.
''' </summary>
Public Class frmRuleWizard
    Inherits System.Windows.Forms.Form
#Region " Variables "
    ''' <summary>
    ''' Declared WithEvents so the browser's NewCabinetFolder event reaches
    ''' objOpenvault_NewCabinetFolder; each select button replaces this field with a fresh browser
    ''' instance.
    ''' </summary>
    Private WithEvents objOpenvault As Openvault.frmOpenvault
    ''' <summary>
    ''' Criteria table bound to gcRules, with the string columns gcRule, gcCondition and gcValue;
    ''' fillRules replaces it, and btnMore_Click, btnFewer_Click, the duplicate check and
    ''' btnOk_Click all read it.
    ''' </summary>
    Dim mytable As DataTable
    ''' <summary>
    ''' These editors and buttons are created in code (Load and fillAction), not by the designer;
    ''' because they are WithEvents, assigning them wires the Click handlers further down.
    ''' </summary>
    Friend WithEvents cbRuleAttribute As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents cbValue As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents txtValue As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents cbxAction1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents cbxAction2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents btnSelect1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSelect2 As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Folder id paths returned by the browser for the mail and attachment copy actions; they stay
    ''' Nothing until a folder is chosen or an existing rule is loaded, and they are saved as
    ''' MailPath and AttPath.
    ''' </summary>
    Dim mailPath As String = Nothing
    Dim attPath As String = Nothing
    ''' <summary>
    ''' Display names (last path segment) of the chosen folders, shown in gcPath and saved as
    ''' FolderName/AttName; btnOk_Click refuses to save while both are still Nothing.
    ''' </summary>
    Dim strFolder1 As String = Nothing
    Dim strFolder2 As String = Nothing
    ''' <summary>
    ''' True for the add constructor and False for the edit one; it decides whether Load and
    ''' GridTable read existing rows and whether btnOk_Click inserts or updates.
    ''' </summary>
    Dim blnAdd As Boolean
    Public strFilterName As String = Nothing
    ''' <summary>
    ''' Id of the rule being edited, read from column 0 of RuleMaster in Load; GridTable and the
    ''' tooltip query by it, while btnOk_Click declares a local of the same name and reaches this
    ''' field through Me.RuleId.
    ''' </summary>
    Public RuleId As Integer
    ''' <summary>
    ''' 0 makes this an incoming rule and any other value an outgoing one; the value is stored as
    ''' RuleMaster.I_O.
    ''' </summary>
    Dim cbxIndex As Short
    Private strUserId As String
    ''' <summary>
    ''' Rule name as it was when editing started, so btnOk_Click repeats the name-uniqueness check
    ''' only when the name has actually changed.
    ''' </summary>
    Private preFilterName As String
#End Region
#Region " Constructor "
    ''' <summary>
    ''' Add mode: sets blnAdd to True so Load seeds empty grids and OK inserts a new rule under a
    ''' fresh id.
    ''' </summary>
    Public Sub New(ByVal add As Boolean, ByVal index As Short)
        MyBase.New()
        InitializeComponent()
        cbxIndex = index
        blnAdd = True
    End Sub

    ''' <summary>
    ''' Edit mode: the rule is found by filtername, so Load can fill RuleId and the grids from the
    ''' database.
    ''' </summary>
    Public Sub New(ByVal add As Boolean, ByVal filtername As String, ByVal index As Short)
        MyBase.New()
        Me.InitializeComponent()
        blnAdd = False
        strFilterName = filtername
        cbxIndex = index
    End Sub
#End Region

#Region " Controls "

    ''' <summary>
    ''' Appends a blank criterion only when the grid is empty or its last row has all three cells
    ''' filled, so at most one incomplete row sits at the end. Example: a last row of "Subject",
    ''' "Contains", DBNull adds nothing. Load also calls this to seed the first row.
    ''' </summary>
    Private Sub btnMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMore.Click
        Try
            If mytable.Rows.Count > 0 Then
                If mytable.Rows(mytable.Rows.Count - 1).Item(0) Is DBNull.Value Or mytable.Rows(mytable.Rows.Count - 1).Item(1) Is DBNull.Value Or mytable.Rows(mytable.Rows.Count - 1).Item(2) Is DBNull.Value Then
                    Exit Sub
                End If
            End If
            Dim Datarow As DataRow
            Datarow = mytable.NewRow
            mytable.Rows.Add(Datarow)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the editors, sets the title for the direction, reads the user id and fills both
    ''' grids; only after that can the captions, edit flags and widths be set, since the grid
    ''' columns come from the bound tables.
    ''' </summary>
    Private Sub frmRuleWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            cbRuleAttribute = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
            cbValue = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
            cbValue.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            txtValue = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()

            ' cbxIndex 0 shows the incoming label and title; every other value shows the outgoing
            ' ones.
            If cbxIndex = 0 Then
                lblIncoming.Visible = True
                lblOutgoing.Visible = False
                Text = strDVTitle & " - Incoming Rule Wizard"
            Else
                lblIncoming.Visible = False
                lblOutgoing.Visible = True
                Text = strDVTitle & " - Outgoing Rule Wizard"
            End If

            Dim objRegistry As Microsoft.Win32.RegistryKey
            Dim strRegPath As String
            ' UserID is read from the current user's hive and later passed to the folder browser
            ' and saved as DVUserId. If the key is missing, OpenSubKey returns Nothing and
            ' GetValue throws, so the outer Catch logs the error and the rest of Load is skipped.
            strRegPath = "Software\Melranex\DVPro"
            objRegistry = Registry.CurrentUser.OpenSubKey(strRegPath, False)
            strUserId = objRegistry.GetValue("UserID")

            ' A new rule defaults to the second AND/OR option and gets one blank criterion row
            ' through btnMore_Click.
            If blnAdd Then                      ' check whether is add or not 
                fillRules()
                rgAndOr.SelectedIndex = 1
                btnMore_Click(sender, e)

            Else
                Dim DR As FirebirdSql.Data.FirebirdClient.FbDataReader
                Try
                    ' Kept before the name box can change, for the rename check in btnOk_Click.
                    preFilterName = strFilterName
                    ' Single quotes are doubled so a name such as O'Neil stays a valid SQL
                    ' literal.
                    DR = objDB.cmdExecuteReader("select * from RuleMaster where RuleName = '" & Replace(strFilterName, "'", "''") & "' and olusername='" & Replace(olUserName, "'", "''") & "'")
                    If DR.Read() Then
                        ' Columns are read by position: 0 is the id, 1 the name, 2 the AND/OR
                        ' flag. A flag of "1" selects option 0, matching btnOk_Click, which writes
                        ' '1' for option 0 and '0' otherwise.
                        RuleId = DR(0)
                        txtFilterName.Text = DR(1)
                        If StrComp(DR(2), "1", CompareMethod.Text) = 0 Then
                            rgAndOr.SelectedIndex = 0
                        Else
                            rgAndOr.SelectedIndex = 1
                        End If
                    End If
                    ' Called only after RuleId is set, because GridTable() reads RuleCon by that
                    ' id.
                    fillRules()
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If Show_Error Then MsgBox(ex.ToString)
                Finally
                    DR.Close()
                    objDB.fbCmd.Dispose()
                End Try
            End If
            ' Captions are set only now, because these columns exist only once mytable is bound;
            ' they are addressed by the DataTable field names.
            gvRules.Columns("gcRule").Caption = "Criteria"
            gvRules.Columns("gcCondition").Caption = "Condition"
            gvRules.Columns("gcValue").Caption = "Value"

            ' The condition is filled automatically from the chosen criterion, so the user cannot
            ' type it.
            gvRules.Columns("gcCondition").OptionsColumn.AllowEdit = False

            ' The on-screen order becomes action, path, button, even though the table order is
            ' action, button, path.
            fillAction()
            gvActions.Columns("gcPath").OptionsColumn.AllowEdit = False
            gvActions.Columns(0).VisibleIndex = 0
            gvActions.Columns(1).VisibleIndex = 2
            gvActions.Columns(1).Width = 15
            gvActions.Columns(2).VisibleIndex = 1

            ' Widths are set last, so they take effect after the visible order is fixed.
            gvRules.Columns(0).Width = 90
            gvRules.Columns(1).Width = 90
            gvRules.Columns(2).Width = 279

            gvActions.Columns(0).Width = 150
            gvActions.Columns(2).Width = 274
            gvActions.Columns(1).Width = 35
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            txtFilterName.Select()
        End Try

    End Sub

#End Region
#Region " Grid  "

    ''' <summary>
    ''' Binds the two-row action table and creates its editors: gvActions_CustomRowCellEdit hands a
    ''' check editor to each row, and gvActions_CustomDrawCell places the two buttons over the
    ''' gcButton cells.
    ''' </summary>
    Private Sub fillAction()
        Try
            gcActions.DataSource = GridTable(True)                          'get the table
            cbxAction1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()     'initiate the rep item 
            cbxAction1.FullFocusRect = True             ' set the property of item 
            cbxAction1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Near
            cbxAction1.Caption = "Copy mail to folder"
            cbxAction1.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            ' The check state is stored as the strings "1"/"0", the same values GridTable writes
            ' as defaults and btnOk_Click saves as Menable/Aenable.
            cbxAction1.ValueChecked = "1"
            cbxAction1.ValueUnchecked = "0"
            ' A null cell counts as grayed, and NullStyle makes it draw unchecked.
            cbxAction1.ValueGrayed = System.DBNull.Value
            cbxAction2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
            cbxAction2.FullFocusRect = True             ' set the property of item 
            cbxAction2.GlyphAlignment = DevExpress.Utils.HorzAlignment.Near
            cbxAction2.Caption = "Copy attachment to folder"
            cbxAction2.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            cbxAction2.ValueChecked = "1"
            cbxAction2.ValueUnchecked = "0"
            cbxAction2.ValueGrayed = System.DBNull.Value

            ' Created but not yet parented; each button is added to gcActions only when its cell
            ' is drawn.
            btnSelect1 = New DevExpress.XtraEditors.SimpleButton()
            btnSelect1.Text = "..."
            btnSelect1.Width = 10

            btnSelect2 = New DevExpress.XtraEditors.SimpleButton()
            btnSelect2.Text = "..."
            btnSelect2.Width = 10
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills both combo lists and binds a newly built criteria table. ComboMasterValue appends on
    ''' every call, so this runs once per Load path.
    ''' </summary>
    Private Sub fillRules()
        Try
            ' With the text editor hidden, a criterion can only be picked from the list, never
            ' typed, which keeps values within the names btnOk_Click expects.
            cbRuleAttribute.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            ComboMasterValue()
            ComboMasterValue(True)
            mytable = GridTable()                                       ' get the table 
            gcRules.DataSource = mytable
            ' Only the criterion column has a fixed editor; the editor for the value column is
            ' chosen per row in gvRules_CustomRowCellEdit.
            gvRules.Columns(0).ColumnEdit = cbRuleAttribute             ' set the editor for column 0 
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the criteria table. In edit mode it adds one row per RuleCon record, turning the
    ''' stored attribute into its display name and deriving the condition. Example: a record with
    ''' attribute 'Sender' and value 'abc' becomes ("From", "Contains", "abc").
    ''' </summary>
    Private Function GridTable()
        Dim dtTable As New DataTable
        Dim cols(3) As DataColumn
        Try
            cols(0) = New DataColumn("gcRule", Type.GetType("System.String"))     ' set the type of coloumn
            cols(1) = New DataColumn("gcCondition", Type.GetType("System.String"))
            cols(2) = New DataColumn("gcValue", Type.GetType("System.String"))
            dtTable.Columns.AddRange(cols)                                       ' add that collection 
            Dim _row As DataRow                                                 ' get a row
            ' In add mode the table is returned empty, and Load then seeds it through
            ' btnMore_Click.
            If Not blnAdd Then
                Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
                Try
                    dr = objDB.cmdExecuteReader("select * from RuleCon where RuleId =" & RuleId)
                    While dr.Read()
                        _row = dtTable.NewRow
                        ' 'Sender' is stored in the database but shown as "From"; btnOk_Click maps
                        ' it back when saving.
                        Select Case dr(1)
                            Case "Sender"
                                _row(0) = "From"
                            Case Else
                                _row(0) = dr(1)
                        End Select
                        ' Only Priority uses "is"; every other attribute is matched with
                        ' "Contains", mirroring gvRules_CustomRowCellEdit.
                        Select Case _row(0)
                            Case "Priority"
                                _row(1) = "is"
                            Case Else
                                _row(1) = "Contains"
                        End Select
                        _row(2) = dr(2)
                        dtTable.Rows.Add(_row)
                    End While
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If Show_Error Then MsgBox(ex.ToString)
                Finally
                    ' The reader is closed only if the query returned one, so a failed query does
                    ' not throw again inside Finally.
                    If Not dr Is Nothing Then dr.Close()
                    objDB.fbCmd.Dispose()
                End Try
            End If
            GridTable = dtTable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Builds the action table, whose blnFlag argument only selects this overload. Row 0 is always
    ''' the mail-copy action and row 1 the attachment-copy action; the editor, button, tooltip and
    ''' save code all rely on these two row handles.
    ''' </summary>
    Private Function GridTable(ByVal blnFlag As Boolean)                        ' this is grid action grid 
        Dim dtActionTable As New DataTable
        Dim cols(3) As DataColumn
        Dim rowCount As Integer = 0

        Try
            cols(0) = New DataColumn("gcAction", Type.GetType("System.String"))
            cols(1) = New DataColumn("gcButton", Type.GetType("System.String"))
            cols(2) = New DataColumn("gcPath", Type.GetType("System.String"))

            dtActionTable.Columns.AddRange(cols)
            If blnAdd Then
                ' Add mode always produces exactly two unchecked rows.
                While rowCount < 2
                    Dim _row As DataRow
                    _row = dtActionTable.NewRow
                    _row("gcAction") = "0"
                    dtActionTable.Rows.Add(_row)
                    rowCount = rowCount + 1
                End While
            Else
                Dim dr As FirebirdSql.Data.FirebirdClient.FbDataReader
                Try
                    dr = objDB.cmdExecuteReader("Select * from RuleAction where Ruleid = " & RuleId)
                    ' In edit mode the RuleAction columns are read by position: 1 MailPath, 2
                    ' AttPath, 3 FolderName, 4 AttName, 5 Menable, 6 Aenable, the same order the
                    ' insert in btnOk_Click uses. With no RuleAction row, the table stays empty.
                    If dr.Read Then
                        Dim _row As DataRow
                        _row = dtActionTable.NewRow
                        ' When a mail path is stored, the path and folder fields are loaded too,
                        ' so saving without choosing a folder again keeps them.
                        If Not dr(1) = Nothing Then
                            mailPath = dr(1)
                            strFolder1 = dr(3)
                            _row("gcPath") = dr(3)
                            _row("gcAction") = dr(5)
                        Else
                            _row("gcAction") = "0"
                        End If
                        dtActionTable.Rows.Add(_row)
                        _row = dtActionTable.NewRow
                        ' The attachment action follows the same rule for row 1.
                        If Not dr(2) = Nothing Then
                            attPath = dr(2)
                            strFolder2 = dr(4)
                            _row("gcPath") = dr(4)
                            _row("gcAction") = dr(6)
                        Else
                            _row("gcAction") = "0"
                        End If
                        dtActionTable.Rows.Add(_row)
                    End If
                Catch ex As Exception
                Finally
                    dr.Close()
                    objDB.fbCmd.Dispose()
                End Try
            End If
            GridTable = dtActionTable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Criterion names offered in column 0; btnOk_Click has one Select Case branch per name, so a
    ''' name added here also needs a branch there to be saved.
    ''' </summary>
    Sub ComboMasterValue()
        Try
            cbRuleAttribute.Items.Add("Subject")
            cbRuleAttribute.Items.Add("Body")
            cbRuleAttribute.Items.Add("From")
            cbRuleAttribute.Items.Add("To")
            cbRuleAttribute.Items.Add("Cc")
            cbRuleAttribute.Items.Add("Priority")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Values offered for Priority, whose condition is "is"; the overload flag only tells this
    ''' method apart from the criteria one.
    ''' </summary>
    Sub ComboMasterValue(ByVal blnflag As Boolean)
        Try
            cbValue.Items.Add("Low")
            cbValue.Items.Add("Normal")
            cbValue.Items.Add("High")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused criterion, using the grid row handle as the index into mytable. That
    ''' works while grid order matches table order. Rows added in this session are removed outright
    ''' by Delete.
    ''' </summary>
    Private Sub btnFewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFewer.Click
        Try
            If gvRules.RowCount > 0 Then

                mytable.Rows(gvRules.FocusedRowHandle).Delete()

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the grid needs an editor for a cell. For the criterion column it blocks
    ''' repeats under AND/OR option 0 and sets the condition text; for the value column it picks a
    ''' combo or a text box from that condition.
    ''' </summary>
    Private Sub gvRules_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvRules.CustomRowCellEdit
        Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView
        Dim strColName As String
        Dim strKey As String
        Dim blnk As Integer = 0
        Try
            strColName = DirectCast(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).Column.FieldName, String)

            Select Case strColName
                Case "gcRule"
                    gridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                    ' An empty criterion has nothing to check yet.
                    If IsDBNull(gridView.GetRowCellValue(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle, gvRules.Columns.Item("gcRule"))) Then Exit Sub
                    strKey = gridView.GetRowCellValue(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle, gvRules.Columns.Item("gcRule"))
                    Dim i As Integer = 0
                    If rgAndOr.SelectedIndex = 0 Then
                        ' Every row carrying the same criterion is counted, this row included, so
                        ' a second match means a repeat. Example: rows 0 and 2 both "Subject"; for
                        ' row 2, i=0 and i=2 bring blnk to 2, and row 2 is removed.
                        For i = 0 To gvRules.RowCount - 1
                            If Not (IsDBNull(gridView.GetRowCellValue(i, gvRules.Columns.Item("gcRule")))) Then
                                If StrComp(gridView.GetRowCellValue(i, gvRules.Columns.Item("gcRule")), strKey, CompareMethod.Text) = 0 Then
                                    blnk = blnk + 1
                                    If blnk >= 2 Then
                                        blnk = 0
                                        mytable.Rows.RemoveAt(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle())
                                        DevExpress.XtraEditors.XtraMessageBox.Show("You can not repeat the same things ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' The condition is written into the row here, so the value editor chosen below
                    ' follows the criterion.
                    Select Case strKey
                        Case "Priority"
                            gridView.SetRowCellValue(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle, gvRules.Columns.Item("gcCondition"), "is")
                        Case Else
                            gridView.SetRowCellValue(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle, gvRules.Columns.Item("gcCondition"), "Contains")
                    End Select

                Case "gcValue"
                    'get the cell value of condition 
                    gridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                    ' Without a condition no editor is chosen, and the grid's default stays in
                    ' use.
                    If IsDBNull(gridView.GetRowCellValue(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle, gvRules.Columns.Item("gcCondition"))) Then Exit Sub
                    strKey = gridView.GetRowCellValue(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle, gvRules.Columns.Item("gcCondition"))
                    Select Case strKey
                        '' set the type of editor for value;
                        Case "is"
                            ' "is" (Priority) limits the value to Low/Normal/High; "Contains"
                            ' allows free text, capped at 150 characters in gvRules_ShownEditor.
                            e.RepositoryItem = cbValue
                        Case "Contains"
                            e.RepositoryItem = txtValue
                    End Select
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without saving, so the caller does not get DialogResult.OK.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()              ' close the details 
    End Sub

    ''' <summary>
    ''' Switching to option 0 only warns about rows that repeat; no rows are removed here, and
    ''' btnOk_Click will refuse to save until they are changed.
    ''' </summary>
    Private Sub rgAndOr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rgAndOr.SelectedIndexChanged

        Try
            If DuplicateValue() = True Then ' check duplicate value of rulecon 
                DevExpress.XtraEditors.XtraMessageBox.Show("You can not repeat the same things ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Row 0 gets the "Copy mail to folder" check box and row 1 the "Copy attachment to folder"
    ''' one, so each row's caption matches its action.
    ''' </summary>
    Private Sub gvActions_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvActions.CustomRowCellEdit
        Try
            Dim strColName As String
            strColName = DirectCast(CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).Column.FieldName, String)
            Select Case strColName
                Case "gcAction"
                    If CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle = 0 Then
                        e.RepositoryItem = cbxAction1
                    ElseIf CType(e, DevExpress.XtraGrid.Views.Base.CustomRowCellEventArgs).RowHandle = 1 Then
                        e.RepositoryItem = cbxAction2
                    End If
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves each "..." button over its gcButton cell on every repaint, so the buttons follow
    ''' scrolling and resizing; row 0 gets btnSelect1 and row 1 btnSelect2.
    ''' </summary>
    Private Sub gvActions_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvActions.CustomDrawCell
        Try
            Dim strColName As String
            strColName = e.Column.FieldName
            Select Case strColName
                Case "gcButton"
                    If e.RowHandle() = 0 Then
                        btnSelect1.Location = New Point(e.Bounds.X, e.Bounds.Y)
                        btnSelect1.Size = New Size(e.Bounds.Width, e.Bounds.Height)
                        gcActions.Controls.Add(btnSelect1)
                    ElseIf e.RowHandle = 1 Then
                        btnSelect2.Location = New Point(e.Bounds.X, e.Bounds.Y)
                        btnSelect2.Size = New Size(e.Bounds.Width, e.Bounds.Height)
                        gcActions.Controls.Add(btnSelect2)
                    End If
                    ' The button column never takes focus or edits, so clicks go to the overlaid
                    ' buttons and not to the cell.
                    gvActions.Columns(1).OptionsColumn.AllowFocus = False
                    gvActions.Columns(1).OptionsColumn.AllowEdit = False
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Validates, then saves the rule inside one transaction. Checks run in this order: name
    ''' present, at least one criterion, last row complete, no repeats, at least one folder, name
    ''' unique for this olUserName. The first check that fails shows its message, and the form stays
    ''' open.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim blnFlag As Boolean
        Try
            If txtFilterName.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Please enter the filter name", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If mytable.Rows.Count = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A143"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' Only the last row must be complete; earlier rows whose value is blank are
                ' skipped by the save loop further down.
                If mytable.Rows(mytable.Rows.Count - 1).Item(0) Is DBNull.Value Or mytable.Rows(mytable.Rows.Count - 1).Item(1) Is DBNull.Value Or mytable.Rows(mytable.Rows.Count - 1).Item(2) Is DBNull.Value Or mytable.Rows(mytable.Rows.Count - 1).Item(2).ToString.Trim = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A147"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            If DuplicateValue() = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show("You can not repeat the same things ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' At least one copy action needs a chosen folder.
            If strFolder1 Is Nothing And strFolder2 Is Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Please select atleast one filter action", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If blnAdd Then
                ' Names are compared upper-cased on both sides, so "Invoices" and "INVOICES" count
                ' as the same name.
                If objDB.cmdExecuteScalar("select count(rulename) from rulemaster where upper(olusername)='" & Replace(olUserName.ToUpper, "'", "''") & "' and upper(Rulename)= '" & Replace(txtFilterName.Text.Trim.ToUpper, "'", "''") & "'", False) > 0 Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A148"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                ' StrComp with Text comparison ignores case. Example: renaming "Invoices" to
                ' "INVOICES" counts as unchanged, so no check runs, and the update stores the new
                ' casing.
                If StrComp(preFilterName, txtFilterName.Text, CompareMethod.Text) <> 0 Then
                    If objDB.cmdExecuteScalar("select count(rulename) from rulemaster where upper(olusername)='" & Replace(olUserName.ToUpper, "'", "''") & "' and upper(Rulename)= '" & Replace(txtFilterName.Text.Trim.ToUpper, "'", "''") & "'", False) > 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A148"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            End If

            ' Lets pending UI messages run, so the screen repaints before the database work
            ' starts.
            System.Windows.Forms.Application.DoEvents()
            ' A transaction is started only when none is active, and blnFlag records that this
            ' method owns it. Commit and rollback below happen only then, and an outer transaction
            ' is left to its own code.
            If Not objDB.blnTran Then   ' begin the transaction 
                blnFlag = True
                objDB.BeginTran()
            End If

            ' A local id: in add mode it comes from getMaxRule, and in edit mode it is copied from
            ' Me.RuleId, so the profile and criteria inserts below share one variable.
            Dim RuleId As Integer
            Dim i, j, k As Integer
            Dim strValue As String
            Dim arr As String()
            If blnAdd Then                                              '  if the condition is for insert .
                RuleId = getMaxRule()
                strFilterName = txtFilterName.Text.Trim
                'insert into the rulemaster 
                If rgAndOr.SelectedIndex = 0 Then           ' thi is for condition
                    objDB.cmdExecuteNonQuery("insert into RuleMaster(RuleId,RuleName,ANDOR,RuleStatus,I_O,OlUserName,DVUserId) values( " & RuleId & ",'" & Replace(txtFilterName.Text.Trim, "'", "''") & "','1','1','" & cbxIndex & "','" & Replace(olUserName, "'", "''") & "','" & Replace(strUserId, "'", "''") & "')", Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("insert into RuleMaster(RuleId,RuleName,ANDOR,RuleStatus,I_O,OlUserName,DVUserId) values( " & RuleId & ",'" & Replace(txtFilterName.Text.Trim, "'", "''") & "','0','1','" & cbxIndex & "','" & Replace(olUserName, "'", "''") & "','" & Replace(strUserId, "'", "''") & "')", Nothing, Nothing)
                End If
                'insert into the ruleaction
                objDB.cmdExecuteNonQuery("insert into RuleAction values( " & RuleId & ",'" & Replace(mailPath, "'", "''") & "','" & Replace(attPath, "'", "''") & "','" & Replace(strFolder1, "'", "''") & "','" & Replace(strFolder2, "'", "''") & "','" & gvActions.GetRowCellValue(0, "gcAction") & "','" & gvActions.GetRowCellValue(1, "gcAction") & "')", Nothing, Nothing)
            Else                                                    '  this is for update
                ' The update keeps the name as typed, without trimming, and sets the same ANDOR
                ' flag as the insert.
                If rgAndOr.SelectedIndex = 0 Then           ' thi is for condition
                    objDB.cmdExecuteNonQuery("Update RuleMaster set RuleName = '" & Replace(txtFilterName.Text, "'", "''") & "', ANDOR = '1' where RuleId =" & Me.RuleId, Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("Update RuleMaster set RuleName = '" & Replace(txtFilterName.Text, "'", "''") & "', ANDOR = '0' where RuleId =" & Me.RuleId, Nothing, Nothing)
                End If
                ' When a new mail profile was chosen, old mail profile rows (M_A='1') are deleted
                ' first, so only the new set inserted below remains; the block after this one does
                ' the same for attachment rows (M_A='0').
                If Not mailProfId = "" Then
                    If objDB.cmdExecuteScalar("Select count(ProfileId) from RuleProfile where RuleId=" & Me.RuleId & "and M_A='1'", False) > 0 Then
                        objDB.cmdExecuteNonQuery("Delete from RuleProfile where RuleId= " & Me.RuleId & "and M_A='1'", Nothing, Nothing)
                    End If
                End If
                If Not attaProfId = "" Then
                    If objDB.cmdExecuteScalar("Select count(ProfileId) from RuleProfile where RuleId=" & Me.RuleId & "and M_A='0'", False) > 0 Then
                        objDB.cmdExecuteNonQuery("Delete from RuleProfile where RuleId= " & Me.RuleId & "and M_A='0'", Nothing, Nothing)
                    End If
                End If
                ' The action row is overwritten in full from the current fields and the two check
                ' cells.
                objDB.cmdExecuteNonQuery("Update RuleAction set MailPath='" & Replace(mailPath, "'", "''") & "', AttPath= '" & Replace(attPath, "'", "''") & "', FolderName = '" & Replace(strFolder1, "'", "''") & "', AttName= '" & Replace(strFolder2, "'", "''") & "', Menable ='" & gvActions.GetRowCellValue(0, "gcAction") & "',Aenable='" & gvActions.GetRowCellValue(1, "gcAction") & "' where RuleId=" & Me.RuleId, Nothing, Nothing)
                ' All criteria are deleted and then inserted again from the grid below, so rows
                ' removed in the grid disappear from the database.
                objDB.cmdExecuteNonQuery("Delete from RuleCon where RuleId= " & Me.RuleId, Nothing, Nothing)

                RuleId = Me.RuleId
            End If

            ' Each profile entry is a string of fields joined by "@": property id, value, then
            ' kind. Example: "P1@north@Text" gives arr(0)="P1", arr(1)="north", arr(2)="Text".
            ' Mail rows are stored with M_A='1'.
            If Not mailProfId Is Nothing Then
                For i = 0 To arrMail.Count - 1
                    Dim demo As String = CType(arrMail(i), StructureProperty).GetProIdValue.ToString
                    arr = demo.Split("@")
                    objDB.cmdExecuteNonQuery("insert into RuleProfile(RuleId,ProfileId,PropertyId,PropertyValue,M_A) values('" & RuleId & "', '" & Replace(mailProfId, "'", "''") & "', '" & Replace(arr(0), "'", "''") & "', '" & Replace(arr(1), "'", "''") & "','" & "1" & "')", Nothing, Nothing)
                    ' Values of kind "Text" are also added to PROPERTYVALUE under the next PID,
                    ' unless propval_exists already finds that id and value.
                    If arr(2) = "Text" Then
                        j = Max_ID("PID", "PROPERTYVALUE")
                        If Not propval_exists(arr(1), arr(0)) Then
                            objDB.cmdExecuteNonQuery("insert into PROPERTYVALUE (PROPERTYID,PROPERTYVALUE, PROPERTYFLAG,PID) values ('" & Replace(arr(0), "'", "''") & "','" & Replace(arr(1), "'", "''") & "','" & 1 & "','" & j & "')", Nothing, Nothing)
                        End If
                    End If
                Next
            End If

            ' Attachment profile rows use the same format and are stored with M_A='0'.
            If Not attaProfId Is Nothing Then
                For i = 0 To arrAtta.Count - 1
                    Dim demo As String = CType(arrAtta(i), StructureProperty).GetProIdValue.ToString
                    arr = demo.Split("@")
                    objDB.cmdExecuteNonQuery("insert into RuleProfile(RuleId,ProfileId,PropertyId,PropertyValue,M_A) values('" & RuleId & "','" & Replace(attaProfId, "'", "''") & "','" & Replace(arr(0), "'", "''") & "','" & Replace(arr(1), "'", "''") & "','0')", Nothing, Nothing)
                    If arr(2) = "Text" Then
                        k = Max_ID("PID", "PROPERTYVALUE")
                        If Not propval_exists(arr(1), arr(0)) Then
                            objDB.cmdExecuteNonQuery("insert into PROPERTYVALUE (PROPERTYID,PROPERTYVALUE, PROPERTYFLAG,PID) values ('" & Replace(arr(0), "'", "''") & "','" & Replace(arr(1), "'", "''") & "','" & 1 & "','" & k & "')", Nothing, Nothing)
                        End If
                    End If
                Next
            End If

            ' Each grid row with a non-blank value becomes one RuleCon row. "From" is stored as
            ' 'Sender', to match GridTable, and a row with no criterion picked matches no branch
            ' and is not saved.
            For i = 0 To gvRules.RowCount - 1
                If Not gvRules.GetRowCellValue(i, gvRules.Columns.Item("gcValue")) Is DBNull.Value Then
                    If Not gvRules.GetRowCellValue(i, gvRules.Columns.Item("gcValue")).ToString.Trim = "" Then
                        strValue = gvRules.GetRowCellValue(i, gvRules.Columns.Item("gcValue")).ToString.Trim
                        strValue = Replace(strValue, "'", "''")
                        ' to insert the values of rule 
                        Select Case gvRules.GetRowCellValue(i, gvRules.Columns.Item("gcRule"))
                            Case "Subject"
                                objDB.cmdExecuteNonQuery("insert into RuleCon values (" & RuleId & ",'Subject','" & strValue & "' )", Nothing, Nothing)
                            Case "Body"
                                objDB.cmdExecuteNonQuery("insert into RuleCon values (" & RuleId & ",'Body','" & strValue & "' )", Nothing, Nothing)
                            Case "From"
                                objDB.cmdExecuteNonQuery("insert into RuleCon values (" & RuleId & ",'Sender','" & strValue & "' )", Nothing, Nothing)
                            Case "To"
                                objDB.cmdExecuteNonQuery("insert into RuleCon values (" & RuleId & ",'To','" & strValue & "' )", Nothing, Nothing)
                            Case "Cc"
                                objDB.cmdExecuteNonQuery("insert into RuleCon values (" & RuleId & ",'Cc','" & strValue & "' )", Nothing, Nothing)
                            Case "Priority"
                                objDB.cmdExecuteNonQuery("insert into RuleCon values (" & RuleId & ",'Priority','" & strValue & "' )", Nothing, Nothing)
                        End Select
                    End If
                End If
            Next
            ' Committed only when this method began the transaction.
            If blnFlag Then
                objDB.CommitTran()
            End If
            ' The profile lists are cleared only after a successful save; after a failure they are
            ' kept for another attempt.
            ' mailProfId is not declared in this form, so it outlives it. Clearing it stops a
            ' later save from inserting the same profile rows again.
            mailProfId = Nothing
            ' The attachment profile values are reset along with the mail ones.
            attaProfId = Nothing
            arrMail = Nothing
            arrAtta = Nothing
            ' Setting DialogResult on a form shown with ShowDialog closes it and reports success
            ' to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' On any failure, only a transaction begun here is rolled back; the form stays open
            ' for another try.
            If blnFlag Then
                objDB.RollbackTran()
            End If
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when PROPERTYVALUE already holds this value for the property id. The query
    ''' requires an exact match and also a case-insensitive LIKE on the trimmed value. A null,
    ''' Nothing or "-1" result means not found, and on an exception the default False is returned.
    ''' </summary>
    Function propval_exists(ByVal str As String, ByVal prid As String) As Boolean
        Try
            Dim val As String
            val = objDB.cmdExecuteScalar("select propertyvalue from propertyvalue where propertyvalue='" & Replace(str, "'", "''") & "' and propertyid='" & Replace(prid, "'", "''") & "'and Upper(PROPERTYVALUE) like '" & Replace(UCase(Trim(str)), "'", "''") & "'", False)
            If Not (val Is DBNull.Value Or val Is Nothing Or val = "-1") Then
                propval_exists = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Like propval_exists, but matches only by property id and by the upper-cased, trimmed value,
    ''' so differences in case or surrounding spaces still count as a match.
    ''' </summary>
    Private Function CheckPropertyExists(ByVal strPropValue As String, ByVal strPropID As String) As Boolean
        Try
            Dim strSQLValue As String
            strSQLValue = objDB.cmdExecuteScalar("select PROPERTYVALUE from PROPERTYVALUE where PROPERTYID='" & Replace(strPropID, "'", "''") & "' and  Upper(PROPERTYVALUE) like '" & Replace(UCase(Trim(strPropValue)), "'", "''") & "'", False)
            If Not (strSQLValue Is DBNull.Value Or strSQLValue Is Nothing Or strSQLValue = "-1") Then CheckPropertyExists = True : Exit Function
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' StrComp returns nonzero when the cell is not "1", which VB reads as True, and then the
    ''' folder browser opens. Example: a cell of "0" gives -1, so the browser opens; "1" gives 0, so
    ''' nothing happens.
    ''' </summary>
    Private Sub cbxAction1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAction1.Click
        Try
            If StrComp(gvActions.GetRowCellValue(0, gvActions.Columns("gcAction")), "1", CompareMethod.Text) Then
                btnSelect1.PerformClick()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The attachment check box works the same way for row 1, opening the attachment folder
    ''' browser.
    ''' </summary>
    Private Sub cbxAction2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxAction2.Click
        Try
            If StrComp(gvActions.GetRowCellValue(1, gvActions.Columns("gcAction")), "1", CompareMethod.Text) Then
                btnSelect2.PerformClick()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the folder browser for the mail-copy action, with a wait dialog shown while it is
    ''' built. On OK, row 0 is checked, mailPath takes the first chosen id path and strFolder1 its
    ''' last segment (e.g. "Cabinet\Clients\Orders" gives "Orders"). The mail profile dialog then
    ''' opens. On cancel, nothing changes.
    ''' </summary>
    Private Sub btnSelect1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect1.Click
        Try
            Dim blnState As Boolean
            Dim objDlg As DevExpress.Utils.WaitDialogForm
            objDlg = New DevExpress.Utils.WaitDialogForm
            objDlg.Show()
            objOpenvault = New Openvault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
            objDlg.Dispose()
            If objOpenvault.ShowDialog = DialogResult.OK Then
                gvActions.SetRowCellValue(0, gvActions.Columns.Item("gcAction"), "1")
                mailPath = CType(objOpenvault.arrIDPath(0), String)
                strFolder1 = CType(objOpenvault.arrNamePath(0), String)
                strFolder1 = System.IO.Path.GetFileName(strFolder1)
                gvActions.SetRowCellValue(0, gvActions.Columns.Item("gcPath"), CType(strFolder1, String))
                blnState = True
            End If
            ' The browser is disposed after each use; the next click creates a new one.
            objOpenvault.Dispose()
            System.Windows.Forms.Application.DoEvents()
            If blnState = True Then
                Dim strFolderName As String = System.IO.Path.GetFileName(mailPath)
                ' True makes the profile dialog work on the mail profile; btnSelect2_Click passes
                ' False for the attachment profile.
                Dim frmAddins As New frmAddinsProfile(True, strFolderName)
                frmAddins.ShowDialog()
                frmAddins.Dispose()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as btnSelect1_Click, but for row 1: it fills attPath and strFolder2 and opens the
    ''' profile dialog with False.
    ''' </summary>
    Private Sub btnSelect2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect2.Click
        Try
            Dim blnState As Boolean
            Dim objDlg As DevExpress.Utils.WaitDialogForm
            objDlg = New DevExpress.Utils.WaitDialogForm
            objDlg.Show()
            objOpenvault = New Openvault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False)
            objDlg.Dispose()
            If objOpenvault.ShowDialog = DialogResult.OK Then
                gvActions.SetRowCellValue(1, gvActions.Columns.Item("gcAction"), "1")
                attPath = CType(objOpenvault.arrIDPath(0), String)
                strFolder2 = CType(objOpenvault.arrNamePath(0), String)
                strFolder2 = System.IO.Path.GetFileName(strFolder2)
                gvActions.SetRowCellValue(1, gvActions.Columns.Item("gcPath"), CType(strFolder2, String))
                blnState = True
            End If
            objOpenvault.Dispose()
            System.Windows.Forms.Application.DoEvents()
            If blnState = True Then
                Dim strFolderName As String = System.IO.Path.GetFileName(attPath)
                Dim frmAddins As New frmAddinsProfile(False, strFolderName)
                frmAddins.ShowDialog()
                frmAddins.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a criterion repeats under AND/OR option 0, and False under the other
    ''' option. Count is not reset between outer rows, and a repeated pair is seen once from each of
    ''' its rows. Example: rows "Subject", "Subject" give i=0, j=1 and then i=1, j=0, reaching 2.
    ''' </summary>
    Public Function DuplicateValue()
        Dim Count As Integer
        Dim strKey As String
        Try
            Dim i As Integer = 0
            Dim j As Integer = 0
            If rgAndOr.SelectedIndex = 0 Then
                For i = 0 To gvRules.RowCount - 1
                    If Not (gvRules.GetRowCellValue(i, gvRules.Columns("gcRule"))) Is DBNull.Value Then
                        strKey = gvRules.GetRowCellValue(i, gvRules.Columns("gcRule"))
                    End If
                    For j = 0 To gvRules.RowCount - 1
                        If Not i = j Then
                            If StrComp(gvRules.GetRowCellValue(j, gvRules.Columns("gcRule")), strKey, CompareMethod.Text) = 0 Then
                                Count = Count + 1
                                If Count >= 2 Then
                                    Count = 0
                                    DuplicateValue = True
                                    ' Jumps past the False assignment, so True is returned.
                                    GoTo l1
                                End If
                            End If
                        End If
                    Next
                Next
            End If
            DuplicateValue = False
l1:
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

#Region "New Cabinet Folder"

    ''' <summary>
    ''' Hands the browser's new-folder request to NewCabinetFolder with False as its third argument.
    ''' </summary>
    Private Sub objOpenvault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objOpenvault.NewCabinetFolder

        Try
            NewCabinetFolder(blnIsFolder, strpath, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Shows, as a tooltip on a filled action path cell, the folder path resolved from the stored
    ''' id path. Row 0 reads mailPath by FolderName and row 1 reads attPath by AttName, both for the
    ''' current RuleId. A "-1" result gives an empty tooltip.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            Dim ZTTCinfo As DevExpress.Utils.ToolTipControlInfo = Nothing
            Dim strPath As String
            If e.SelectedControl Is gcActions Then
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView = gcActions.GetViewAt(e.ControlMousePosition)
                If Not view Is Nothing Then
                    Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(e.ControlMousePosition)
                    If info.HitTest = DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.RowCell Then
                        ' The key combines the hit type and the row handle, e.g. "RowCell0", so
                        ' the tooltip refreshes when the mouse moves to the other row.
                        Dim cellKey As Object = info.HitTest.ToString() + info.RowHandle.ToString()
                        Dim strName As String = gvActions.GetRowCellDisplayText(info.RowHandle, "gcPath")
                        If Not strName = "" Then
                            If info.RowHandle = 0 Then
                                strPath = objDB.cmdExecuteScalar("select mailPath from ruleaction where RULEID ='" & CType(RuleId, String) & "' and foldername= '" & Replace(strName, "'", "''") & "'", False)
                            Else
                                strPath = objDB.cmdExecuteScalar("select attPath from ruleaction where RULEID ='" & CType(RuleId, String) & "' and Attname= '" & Replace(strName, "'", "''") & "'", False)
                            End If
                            If Not strPath = "-1" Then
                                ' The last 10 characters of the stored path go to GetPath, and the
                                ' text after the first '>' of its result becomes the tooltip; the
                                ' result "False>False" is shown as a missing-folder message
                                ' instead.
                                strName = GetPath(strPath.Substring(strPath.Length - 10, 10), "N").Split(CType(">", Char)).GetValue(1)
                                If GetPath(strPath.Substring(strPath.Length - 10, 10), "N") = "False>False" Then
                                    strName = "Specified folder doesnot exist"
                                End If
                            Else
                                strName = ""
                            End If
                        End If
                        ZTTCinfo = New DevExpress.Utils.ToolTipControlInfo(cellKey, strName)
                    End If
                    e.Info = ZTTCinfo
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Limits text typed into criterion cells to 150 characters, applied only when the active
    ''' editor's MaxLength is still 0.
    ''' </summary>
    Private Sub gvRules_ShownEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvRules.ShownEditor
        Try
            Dim objTextEdit As DevExpress.XtraEditors.TextEdit = CType(CType(sender, DevExpress.XtraGrid.Views.Grid.GridView).ActiveEditor, System.Windows.Forms.Control)
            If Not objTextEdit Is Nothing And objTextEdit.Properties.MaxLength = 0 Then
                objTextEdit.Properties.MaxLength = 150
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
End Namespace
