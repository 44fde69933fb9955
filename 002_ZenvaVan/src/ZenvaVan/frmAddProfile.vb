' Lets the user create or edit a profile: a name, a description and an ordered list of properties,
' each with a required flag and a default value. Two grids drive the form. The available grid is
' bound to the PROPERTIES rows held in dsProperty, and the assigned grid is bound to the in-memory
' table dtProp; the add, remove, up and down buttons move rows between or within them. On load,
' edit mode fills dtProp from the stored profile and records its property IDs in arrOld. Save_Data
' flattens dtProp into Š-separated strings, passes them to the ADDPROFILE or UPDATEPROFILE stored
' procedure, and closes the form on success.
Imports System.ComponentModel
Imports System.security.cryptography
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Security.Cryptography.X509Certificates
Imports DevExpress
Imports GalbeRio


Namespace ZenvaVan
''' <summary>
''' Most handlers and helpers wrap their bodies in Try/Catch blocks that write the exception text to
''' the log and show it only when show_error is True, so a failure leaves the form open instead of
''' propagating to the caller.
''' </summary>
Public Class frmAddProfile
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' 0 means a new profile. Load and save treat any other value as editing the profile in
    ''' strProfID, but the original property list in arrOld is recorded only when the value is 1.
    ''' </summary>
    Private intSaveMode As Short
    ''' <summary>
    ''' ID of the profile being edited. ProfPropData_Display and ValidateName quote it into SQL with
    ''' single quotes doubled, and Save_Data replaces it with "-1" when adding a new profile.
    ''' </summary>
    Private strProfID As String
    ''' <summary>
    ''' Declared WithEvents, so chkreqfield_CheckedChanged follows whichever check editor
    ''' AssigPropGrid_Setup assigned last.
    ''' </summary>
    Dim WithEvents chkreqfield As RepositoryItemCheckEdit
    ''' <summary>
    ''' PROPERTIES rows shown in the available grid. Rows are deleted from it as they are assigned
    ''' and added back when they are removed from the assigned grid.
    ''' </summary>
    Dim dsProperty As DataSet
    Dim intLoop As Integer
    ''' <summary>
    ''' Row handles selected in the available grid, captured on each single add.
    ''' </summary>
    Dim intPropSelectRows() As Integer
    Dim intAddMode As Short
    Dim intRemoveMode As Short
    ''' <summary>
    ''' Editors for the Default Value cell. gvAssgProp_CustomRowCellEdit creates a new one each time
    ''' the grid asks for an editor.
    ''' </summary>
    Private rpiDate As RepositoryItemDateEdit
    Private rpiCombo1 As RepositoryItemComboBox
    Private rpiCombo2 As RepositoryItemComboBox
    Private rpiSpnNum As RepositoryItemSpinEdit
    Private intRowhndl As Short
    ''' <summary>
    ''' Set when a date editor is handed out and cleared by gvAssgProp_CellValueChanged. This makes
    ''' the time-stripping there run once per date edit, and not again for the value it writes back.
    ''' </summary>
    Private blnhandle As Boolean
    ''' <summary>
    ''' Property IDs that were assigned when an existing profile was opened. Save_Data compares them
    ''' with the IDs present at save time to find additions and removals.
    ''' </summary>
    Dim arrOld As ArrayList
    Dim arrNew As ArrayList
    ''' <summary>
    ''' IDs to add (in arrNew but not in arrOld) and IDs to remove (in arrOld but not in arrNew),
    ''' rebuilt on each save attempt.
    ''' </summary>
    Dim arrAdd, arrRmv As ArrayList
    Dim dcolProp As DataColumn
    ''' <summary>
    ''' Backing table of the assigned grid. Several methods fill and read it by position, so its
    ''' column order PropertyID, Property Name, Description, Data Type, Required Field, Default
    ''' Value must not change.
    ''' </summary>
    Dim dtProp As DataTable
    Dim drowProp As DataRow
    ''' <summary>
    ''' Scratch copies of one assigned row, used while cmdUp_Click and cmdDown_Click rebuild that
    ''' row at its new position.
    ''' </summary>
    Dim strPropID, strPropName, strDesc, strType As String
    Dim strField, strValue As String

    ''' <summary>
    ''' With no arguments intSaveMode stays 0, so the form opens for a new profile.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Both fields are set before InitializeComponent, so they are ready when Load runs; strProfID
    ''' only matters when intSaveMode selects edit mode.
    ''' </summary>
    Public Sub New(ByVal intSaveMode As Short, Optional ByVal strProfID As String = "PF0000")
        MyBase.New()
        Me.intSaveMode = intSaveMode
        Me.strProfID = strProfID
        InitializeComponent()
    End Sub



    ''' <summary>
    ''' The order of steps matters. PropertyTable must create dtProp before ProfPropData_Display
    ''' adds stored rows to it, and arrOld is read from the assigned grid only after those rows are
    ''' in place.
    ''' </summary>
    Private Sub frmAddProfile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Caps the profile name at 250 characters and the description at 450.
            txtProfile.Properties.MaxLength = 250
            txtDescr.Properties.MaxLength = 450
            txtProfile.Focus()
            PropertyTable()
            ' New profile: every property in PROPERTIES is available and nothing is assigned yet.
            If intSaveMode = 0 Then
                dsProperty = New DataSet
                dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE from PROPERTIES")
                gdAvailProp.DataSource = dsProperty.Tables(0)
                gvAvailProp.RefreshData()
                AvailPropGrid_Setup()
                AssigPropGrid_Setup()

            Else
                ' Edit: fills the assigned grid from the stored profile and drops those properties
                ' from the available list.
                ProfPropData_Display()
            End If
            ' Buttons are set only after both grids have their rows, since each button's state
            ' depends on a grid's row count.
            EnableDisableBtn()
            arrOld = New ArrayList()
            arrNew = New ArrayList()
            arrAdd = New ArrayList()
            arrRmv = New ArrayList()
            ' Snapshot of the IDs assigned at open time, taken in sequence order. Save_Data sorts
            ' this list before searching it.
            If intSaveMode = 1 Then
                Dim i As Integer = 0
                For i = 0 To gvAssgProp.RowCount - 1
                    arrOld.Add(gvAssgProp.GetRowCellValue(i, gvAssgProp.Columns("PropertyID")))
                Next
            End If
        Catch ex As Exception
            ' The exception text always goes to the log; the message box appears only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'for adding the structure for gridcontrol(Assigned properties)
    Private Sub PropertyTable()
        'create new table structure
        Try
            Dim drowTemp As DataRow
            ' Builds the six-column schema of dtProp and binds the empty table to the assigned
            ' grid. Required Field is the only Boolean column; all the others hold text. Other
            ' methods fill rows by index, so index 0 is PropertyID and index 5 is Default Value.
            dtProp = New DataTable("PROPERTIES")
            dcolProp = New DataColumn

            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.ColumnName = "PropertyID"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = "Property"
            dcolProp.ColumnName = "Property Name"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.ColumnName = "Description"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = "Type"
            dcolProp.ColumnName = "Data Type"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn
            dcolProp.DataType = System.Type.GetType("System.Boolean")
            dcolProp.Caption = "Field Required"
            dcolProp.ColumnName = "Required Field"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.ColumnName = "Default Value"
            dtProp.Columns.Add(dcolProp)

            For Each drowTemp In dtProp.Rows
                If drowTemp("Data Type").ToString.ToUpper = "DATE" Then
                    If drowTemp("Default Value").ToString Is Nothing Or drowTemp("Default Value").ToString = "" Then
                    Else
                        drowTemp("Default Value") = formatdate(drowTemp("Default Value"))
                    End If
                End If
            Next

            ' AssigPropGrid_Setup looks columns up by name, and those grid columns exist only
            ' after this binding.
            gdAssgProp.DataSource = dtProp
            AssigPropGrid_Setup()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'Format grid control display(Assigned properties)
    Private Sub AssigPropGrid_Setup()
        Try
            ' Only Required Field and Default Value stay editable. PropertyID and Description are
            ' hidden, but Save_Data, RemoveProperty and the move buttons still read them from each
            ' row.
            gvAssgProp.Columns("Property Name").OptionsColumn.AllowEdit = False
            gvAssgProp.Columns("Data Type").OptionsColumn.AllowEdit = False
            gvAssgProp.Columns("PropertyID").VisibleIndex = -1
            gvAssgProp.Columns("Description").VisibleIndex = -1
            'Required Field
            gvAssgProp.Columns("Property Name").Caption = "Index"
            gvAssgProp.Columns("Data Type").Caption = "Type"
            gvAssgProp.Columns("Property Name").Width = 50
            gvAssgProp.Columns("Data Type").Width = 25
            gvAssgProp.Columns("Required Field").Width = 40
            gvAssgProp.Columns("Required Field").Caption = "Field Required?"
            gvAssgProp.Columns("Required Field").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gvAssgProp.Columns("Required Field").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvAssgProp.Columns("Property Name").OptionsColumn.AllowMove = False
            gvAssgProp.Columns("Data Type").OptionsColumn.AllowMove = False
            gvAssgProp.Columns("Property Name").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvAssgProp.Columns("Data Type").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvAssgProp.Columns("Default Value").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            ' Each call makes and registers a new check editor. Assigning it to the WithEvents
            ' field moves the CheckedChanged handler to this instance. A DBNull in Required Field
            ' shows as a grayed box.
            chkreqfield = New RepositoryItemCheckEdit
            chkreqfield.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            chkreqfield.ValueGrayed = DBNull.Value
            gdAssgProp.RepositoryItems.Add(chkreqfield)
            gvAssgProp.Columns("Required Field").ColumnEdit = chkreqfield
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    'While Editing,Adding the Required Fields
    Private Sub ProfPropData_Display()
        Try
            Dim dsProfPropInfo As New DataSet
            Dim drowTemp As DataRow

            ' Returns one row per assigned property, joined to its PROPERTIES entry and ordered by
            ' the stored sequence, so dtProp receives rows in the saved order. The profile ID has
            ' single quotes doubled. If the profile has no assigned properties, the result is
            ' empty and the name and description boxes stay blank.
            dsProfPropInfo = objDB.cmdDataset("select profile.profileid,profile.profilename,profile.profiledesc,profileproperties.profileid,profileproperties.propertyid,profileproperties.requiredfield,profileproperties.defaultvalue,properties.propertyid,properties.propertyname,properties.propertydesc,properties.datatype from profile,properties,profileproperties where (Profile.profileid='" & Replace(strProfID, "'", "''") & "') and (profileproperties.profileid='" & Replace(strProfID, "'", "''") & "') and (profileproperties.propertyid=properties.propertyid)ORDER BY profileproperties.sequence")

            For Each drowTemp In dsProfPropInfo.Tables(0).Rows
                ' The profile name and description repeat on every joined row, so the boxes are
                ' simply rewritten on each pass. A DBNull description becomes an empty string.
                txtProfile.Text = drowTemp("PROFILENAME")
                If Not drowTemp("PROFILEDESC") Is DBNull.Value Then
                    txtDescr.Text = drowTemp("PROFILEDESC")
                Else
                    txtDescr.Text = ""
                End If
                drowProp = dtProp.NewRow
                ' Positions follow the dtProp schema built in PropertyTable.
                drowProp(0) = drowTemp("PROPERTYID")
                drowProp(1) = drowTemp("PROPERTYNAME")
                drowProp(2) = drowTemp("PROPERTYDESC")
                drowProp(3) = drowTemp("DATATYPE")
                drowProp(4) = drowTemp("REQUIREDFIELD")
                drowProp(5) = drowTemp("DEFAULTVALUE")
                Dim dtStoredDate As Date
                ' Date defaults are stored as month/day/year text. Values that parse with
                ' M/d/yyyy, which also accepts zero-padded parts such as 03/05, are shown in the
                ' current culture's short date form. Anything that does not parse is kept as
                ' stored.
                If drowTemp("DATATYPE").ToString.ToUpper = "DATE" AndAlso Date.TryParseExact(drowTemp("DEFAULTVALUE").ToString.Trim, "M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dtStoredDate) Then
                    drowProp(5) = dtStoredDate.ToShortDateString
                End If
                dtProp.Rows.Add(drowProp)
            Next

            objDB.sqlcmd.Dispose()
            gdAssgProp.DataSource = dtProp
            dsProperty = New DataSet
            ' Every property is loaded here, and the assigned ones are removed below, so only
            ' unassigned properties remain available.
            objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE from Properties", dsProperty, "PROPERTIES")
            AvailPropGrid_Setup()
            'To Delete the Assigned Properies from the Available Properties DataSet
            Dim strProfData(gvAssgProp.RowCount - 1) As String
            ' Collects the assigned IDs first so the available grid can be pruned against them.
            For intLoop = 0 To gvAssgProp.RowCount - 1
                strProfData(intLoop) = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID"))
            Next
            ' Walks the available rows from last to first, so deleting a row does not shift the
            ' handles still to be visited.
            For intLoop = gvAvailProp.RowCount - 1 To 0 Step -1
                For i As Integer = 0 To strProfData.Length - 1
                    If strProfData(i) = gvAvailProp.GetRowCellValue(intLoop, gvAvailProp.Columns("PROPERTYID")) Then
                        gvAvailProp.DeleteRow(intLoop)
                    End If
                Next
            Next

            AssigPropGrid_Setup()
            gvAvailProp.RefreshData()
            gvAssgProp.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'Setup Available Properties grid control display
    Private Sub AvailPropGrid_Setup()
        Try
            ' Rebinds the available grid to the first table of dsProperty, hides the ID column and
            ' sorts by property name. The column names are the upper-case field names from the
            ' PROPERTIES query.
            gdAvailProp.DataSource = dsProperty.Tables(0)
            gvAvailProp.Columns("PROPERTYID").VisibleIndex = -1

            gvAvailProp.Columns("PROPERTYNAME").Caption = "Index"
            gvAvailProp.Columns("PROPERTYDESC").Caption = "Description"
            gvAvailProp.Columns("DATATYPE").Caption = "Type"
            gvAvailProp.Columns("PROPERTYNAME").Width = 100
            gvAvailProp.Columns("PROPERTYDESC").Width = 170
            gvAvailProp.Columns("DATATYPE").Width = 50
            gvAvailProp.Columns("PROPERTYNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            gvAvailProp.Columns("PROPERTYNAME").OptionsColumn.AllowMove = False
            gvAvailProp.Columns("PROPERTYDESC").OptionsColumn.AllowMove = False
            gvAvailProp.Columns("DATATYPE").OptionsColumn.AllowMove = False
            gvAvailProp.Columns("PROPERTYNAME").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.True
            gvAvailProp.Columns("PROPERTYDESC").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvAvailProp.Columns("DATATYPE").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            ' Focus returns to the first row after the setup changes.
            gvAvailProp.MoveFirst()
            gvAvailProp.Columns("PROPERTYNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            ' Mode 0 moves only the selected rows. Afterwards the buttons are re-evaluated and
            ' both grids return to their first row.
            AddProperty(0)
            EnableDisableBtn()
            gvAvailProp.MoveFirst()
            gvAssgProp.MoveFirst()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'adds property for assigned properties
    Private Sub AddProperty(ByVal intAddMode As Short)
        Try
            ' Mode 0 copies each selected available row into dtProp; any other mode copies every
            ' available row. New rows start with Required Field False and a single-space default.
            If intAddMode = 0 Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    ' Handles are captured once, before any deletion changes them.
                    intPropSelectRows = gvAvailProp.GetSelectedRows()
                    For intLoop = 0 To gvAvailProp.SelectedRowsCount - 1
                        drowProp = dtProp.NewRow
                        drowProp(0) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYID")
                        drowProp(1) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYNAME")
                        drowProp(2) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYDESC")
                        drowProp(3) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "DATATYPE")
                        drowProp(4) = False
                        ' Save_Data trims this single space to empty, so a newly added property
                        ' saves with no default unless the user types one.
                        drowProp(5) = " "
                        dtProp.Rows.Add(drowProp)
                    Next
                    dtProp.AcceptChanges()
                    ' Handles are sorted and deleted from highest to lowest, so each deletion
                    ' leaves the lower handles still pointing at their rows. For selected handles
                    ' 5 and 2, the loop deletes 5 first, then 2.
                    Array.Sort(intPropSelectRows)
                    For intDelLoop As Integer = intPropSelectRows.Length - 1 To 0 Step -1
                        gvAvailProp.DeleteRow(intPropSelectRows(intDelLoop))
                    Next
                    gvAvailProp.RefreshData()
                    gvAssgProp.RefreshData()
                End If
            Else
                If gvAvailProp.DataRowCount > 0 Then
                    ' Copies rows by handle in the available grid's current display order, which
                    ' AvailPropGrid_Setup sets to ascending name. Added properties therefore
                    ' arrive in that order.
                    For intLoop = 0 To gvAvailProp.DataRowCount - 1
                        drowProp = dtProp.NewRow
                        ' The first column is addressed by name and the rest by position; both
                        ' refer to the same dtProp schema.
                        drowProp("PropertyID") = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYID")
                        drowProp(1) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYNAME")
                        drowProp(2) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYDESC")
                        drowProp(3) = gvAvailProp.GetRowCellValue(intLoop, "DATATYPE")
                        drowProp(4) = False
                        drowProp(5) = " "
                        dtProp.Rows.Add(drowProp)
                    Next
                    ' Deleting row 0 once for each row empties the grid, because every deletion
                    ' moves the next row up to handle 0.
                    For intLoop = 0 To gvAvailProp.RowCount - 1
                        gvAvailProp.DeleteRow(0)
                    Next
                End If
                gvAvailProp.RefreshData()
                gvAssgProp.RefreshData()
                gvAssgProp.MoveFirst()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            AddProperty(1)
            EnableDisableBtn()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            ' Mode 0 moves only the selected assigned rows back. Focus and button states are reset
            ' afterwards.
            RemoveProperty(0)
            gvAssgProp.MoveFirst()
            gvAvailProp.MoveFirst()
            EnableDisableBtn()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'Remove the Assigned Properites by mode 0 -signle at a time and 1 - Alll
    Private Sub RemoveProperty(ByVal intRemoveMode As Short)
        Try
            ' Mode 0 moves the selected assigned rows back to the available grid. Any other mode
            ' clears dtProp and reloads the whole PROPERTIES list.
            If intRemoveMode = 0 Then
                If gvAssgProp.SelectedRowsCount > 0 Then
                    Dim intDeleteRows() As Integer
                    intDeleteRows = gvAssgProp.GetSelectedRows()
                    For intRowLoop As Integer = 0 To gvAssgProp.SelectedRowsCount - 1
                        ' Each selected row becomes a new row in the available grid. AddNewRow
                        ' focuses that row, so the four SetRowCellValue calls write into it. The
                        ' required flag and default value are dropped.
                        gvAvailProp.AddNewRow()
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYID", gvAssgProp.GetRowCellValue(intDeleteRows(intRowLoop), gvAssgProp.Columns("PropertyID")))
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYNAME", gvAssgProp.GetRowCellValue(intDeleteRows(intRowLoop), gvAssgProp.Columns("Property Name")))
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYDESC", gvAssgProp.GetRowCellValue(intDeleteRows(intRowLoop), gvAssgProp.Columns("Description")))
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "DATATYPE", gvAssgProp.GetRowCellValue(intDeleteRows(intRowLoop), gvAssgProp.Columns("Data Type")))
                    Next
                    ' Uses the same highest-first deletion as AddProperty, which keeps the lower
                    ' selected handles valid.
                    Array.Sort(intDeleteRows)
                    For intDelLoop As Integer = intDeleteRows.Length - 1 To 0 Step -1
                        gvAssgProp.DeleteRow(intDeleteRows(intDelLoop))
                    Next
                    ' Commits the deletions so dtProp holds no rows marked as deleted. The move
                    ' buttons index dtProp.Rows by grid row handle and depend on this.
                    dtProp.AcceptChanges()
                    gvAssgProp.RefreshData()
                End If
            Else
                If gvAssgProp.RowCount > 0 Then
                    ' Rather than moving rows back one by one, the available grid is rebound to a
                    ' fresh copy of every property, since nothing remains assigned.
                    dtProp.Rows.Clear()
                    gvAssgProp.RefreshData()
                    dtProp.AcceptChanges()
                    dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE from PROPERTIES")
                    gdAvailProp.DataSource = dsProperty.Tables(0)
                End If
                gvAvailProp.RefreshData()
                gvAssgProp.RefreshData()
                gvAvailProp.MoveFirst()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            ' Any nonzero mode clears the whole assigned list.
            RemoveProperty(1)
            EnableDisableBtn()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' All validation, confirmation and closing happen inside Save_Data.
        Save_Data()
    End Sub


    ''' <summary>
    ''' Validates the name and the assigned list, then sends the profile to ADDPROFILE for a new
    ''' profile or UPDATEPROFILE for an edit. Each per-row list is one string of values in
    ''' assigned-grid order, joined and terminated by Š. For IDs P1, P2 and P3, the ID list is
    ''' P1ŠP2ŠP3Š and the sequence list is 1Š2Š3Š. Parameter names and values are paired by position
    ''' in the two ArrayLists.
    ''' </summary>
    Private Sub Save_Data()
        Dim arrProcParmString As ArrayList
        Dim arrProcValueString As ArrayList
        Dim strPRID As String
        Dim strPRVAL As String
        Dim strPRREQ As String
        Dim strPRSEQ As String
        Dim strPRNEW As String
        Try
            ' A blank or whitespace-only name stops the save with message A12 before anything else
            ' is checked.
            If txtProfile.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A12"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProfile.Focus()
                Exit Sub
            End If
            If intSaveMode = 0 Then
                ' A new profile has no ID yet, so "-1" is sent as PFID.
                strProfID = "-1"
                ' ValidateName returns True when another profile already has this name, ignoring
                ' case. It has already told the user, so the save just stops.
                If ValidateName() = True Then
                    Exit Sub
                End If
                ' At least one assigned property is required; otherwise message A13 is shown and
                ' nothing is saved.
                If gvAssgProp.RowCount > 0 Then
                    arrProcParmString = New ArrayList
                    arrProcParmString.Add("PFID")
                    arrProcParmString.Add("PFNAME")
                    arrProcParmString.Add("PFDESC")
                    arrProcParmString.Add("PRID")
                    arrProcParmString.Add("PRVAL")
                    arrProcParmString.Add("PRREQ")
                    arrProcParmString.Add("PRSEQ")
                    arrProcValueString = New ArrayList
                    arrProcValueString.Add(strProfID)
                    arrProcValueString.Add(Trim(txtProfile.Text))
                    arrProcValueString.Add(Trim(txtDescr.Text))
                    For intLoop = 0 To gvAssgProp.RowCount - 1
                        ' The first row starts each list, and every later row appends a Š before
                        ' its value. The trailing Š is added after the loop.
                        If intLoop = 0 Then
                            strPRSEQ = (intLoop + 1).ToString
                            strPRID = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID")).ToString
                            ' Non-date defaults are sent as trimmed text. Date defaults are
                            ' reparsed and rewritten below.
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Data Type")).ToString.ToUpper <> "DATE" Then
                                strPRVAL = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                            Else
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString) = "" Then
                                    strPRVAL = ""
                                Else
                                    Dim dtDateTemp As Date
                                    ' The implicit String-to-Date conversion uses the current
                                    ' culture, matching the short date text the grid shows. The
                                    ' date is then rebuilt as a two-digit month, a two-digit day
                                    ' and the year, so month 3 and day 5 become 03/05 followed by
                                    ' the year. ProfPropData_Display parses this form back on
                                    ' load.
                                    dtDateTemp = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                                    Dim strMonth, strDay, strYear As String
                                    strMonth = dtDateTemp.Month.ToString
                                    strYear = dtDateTemp.Year.ToString
                                    strDay = dtDateTemp.Day.ToString
                                    If dtDateTemp.Month < 10 Then
                                        strMonth = "0" & dtDateTemp.Month
                                    End If
                                    If dtDateTemp.Day < 10 Then
                                        strDay = "0" & dtDateTemp.Day
                                    End If
                                    strPRVAL = strMonth & "/" & strDay & "/" & strYear
                                End If

                            End If
                            ' The Boolean cell's text is "True" only when the box is checked.
                            ' False and DBNull (empty text) both send 0.
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Required Field")).ToString = "True" Then
                                strPRREQ = "1"
                            Else
                                strPRREQ = "0"
                            End If
                        Else
                            strPRSEQ = strPRSEQ & "Š" & (intLoop + 1).ToString
                            strPRID = strPRID & "Š" & gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID")).ToString
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Data Type")).ToString.ToUpper <> "DATE" Then
                                strPRVAL = strPRVAL & "Š" & Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                            Else
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString) = "" Then
                                    ' A blank date default still appends its separator, which
                                    ' keeps this list aligned position for position with the ID
                                    ' list.
                                    strPRVAL = strPRVAL & "Š"
                                Else
                                    Dim dtDateTemp As Date
                                    dtDateTemp = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                                    Dim strMonth, strDay, strYear As String
                                    strMonth = dtDateTemp.Month.ToString
                                    strYear = dtDateTemp.Year.ToString
                                    strDay = dtDateTemp.Day.ToString
                                    If dtDateTemp.Month < 10 Then
                                        strMonth = "0" & dtDateTemp.Month
                                    End If
                                    If dtDateTemp.Day < 10 Then
                                        strDay = "0" & dtDateTemp.Day
                                    End If
                                    strPRVAL = strPRVAL & "Š" & strMonth & "/" & strDay & "/" & strYear
                                End If
                            End If
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Required Field")).ToString = "True" Then
                                strPRREQ = strPRREQ & "Š" & "1"
                            Else
                                strPRREQ = strPRREQ & "Š" & "0"
                            End If
                        End If
                    Next
                    ' Every list, including its last value, ends with a Š terminator.
                    strPRID = strPRID & "Š"
                    strPRVAL = strPRVAL & "Š"
                    strPRREQ = strPRREQ & "Š"
                    strPRSEQ = strPRSEQ & "Š"
                    arrProcValueString.Add(strPRID)
                    arrProcValueString.Add(strPRVAL)
                    arrProcValueString.Add(strPRREQ)
                    arrProcValueString.Add(strPRSEQ)
                    ' The call runs only after the name check and the row check have both passed.
                    objDB.storeProcedureNonQuery("ADDPROFILE", arrProcParmString, arrProcValueString)
                Else
                    Dim dresult As DialogResult = XtraMessageBox.Show(Message("A13"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                ' Edit mode also needs at least one assigned property. The duplicate-name check
                ' excludes this profile's own ID.
                If gvAssgProp.RowCount > 0 Then
                    If ValidateName(strProfID) = True Then
                        Exit Sub
                    End If
                    WaitCursor()
                    Dim intCounter As Integer
                    ' The lists are rebuilt from scratch on each save attempt.
                    arrNew.Clear()
                    arrAdd.Clear()
                    arrRmv.Clear()
                    For intCounter = 0 To gvAssgProp.RowCount - 1
                        arrNew.Add(gvAssgProp.GetRowCellValue(intCounter, gvAssgProp.Columns("PropertyID")))
                    Next
                    ' Both lists are sorted because ArrayList.BinarySearch needs sorted data; a
                    ' negative result means the ID is absent. With old IDs A, B, C and new IDs B,
                    ' C, D, arrAdd gets D and arrRmv gets A.
                    arrOld.Sort()
                    arrNew.Sort()
                    For intCounter = 0 To arrNew.Count - 1
                        If (arrOld.BinarySearch(arrNew(intCounter))) < 0 Then
                            arrAdd.Add(arrNew(intCounter))
                        End If
                    Next
                    For intCounter = 0 To arrOld.Count - 1
                        If (arrNew.BinarySearch(arrOld(intCounter))) < 0 Then
                            arrRmv.Add(arrOld(intCounter))
                        End If
                    Next
                    ' Removing properties needs confirmation with message A266. Answering No
                    ' cancels the whole save, restores the cursor and leaves the form open with
                    ' its edits.
                    If arrRmv.Count > 0 Then
                        Dim dresults As DialogResult = XtraMessageBox.Show(Message("A266"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dresults = DialogResult.No Then
                            arrRmv.Clear()
                            arrAdd.Clear()
                            DefaultCursorSB()
                            Exit Sub
                        End If
                    End If
                    Dim dsTmp As DataSet
                    dsTmp = New DataSet
                    ' The wait dialog opened here is closed after the procedure call, or in the
                    ' Catch block if something fails.
                    WaitDialogFrm("Updating data", Nothing)
                    arrProcParmString = New ArrayList
                    arrProcParmString.Add("PFID")
                    arrProcParmString.Add("PFNAME")
                    arrProcParmString.Add("PFDESC")
                    arrProcParmString.Add("PRNID")
                    arrProcParmString.Add("PRNVAL")
                    arrProcParmString.Add("PRNREQ")
                    arrProcParmString.Add("PRNSEQ")
                    ' PRNNEW holds one flag per assigned row: 1 when the property is newly added,
                    ' 0 when it was already assigned. BLNFLUP is a Boolean, and PRDID is the list
                    ' of removed IDs.
                    arrProcParmString.Add("PRNNEW")
                    arrProcParmString.Add("BLNFLUP")
                    arrProcParmString.Add("PRDID")
                    arrProcValueString = New ArrayList
                    arrProcValueString.Add(strProfID)
                    arrProcValueString.Add(Trim(txtProfile.Text))
                    arrProcValueString.Add(Trim(txtDescr.Text))
                    Dim strRemovelist As String
                    For intLoop = 0 To gvAssgProp.RowCount - 1
                        If intLoop = 0 Then
                            strPRSEQ = (intLoop + 1).ToString
                            strPRID = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID")).ToString
                            ' Gives 1 when this row's ID is among the additions found above.
                            If arrAdd.Contains(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID")).ToString) Then
                                strPRNEW = "1"
                            Else
                                strPRNEW = "0"
                            End If
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Data Type")).ToString.ToUpper <> "DATE" Then
                                strPRVAL = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                            Else
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString) = "" Then
                                    strPRVAL = ""
                                Else
                                    Dim dtDateTemp As Date
                                    ' Same culture-based date rewrite as in the add branch,
                                    ' producing two-digit month and day.
                                    dtDateTemp = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                                    Dim strMonth, strDay, strYear As String
                                    strMonth = dtDateTemp.Month.ToString
                                    strYear = dtDateTemp.Year.ToString
                                    strDay = dtDateTemp.Day.ToString
                                    If dtDateTemp.Month < 10 Then
                                        strMonth = "0" & dtDateTemp.Month
                                    End If
                                    If dtDateTemp.Day < 10 Then
                                        strDay = "0" & dtDateTemp.Day
                                    End If
                                    strPRVAL = strMonth & "/" & strDay & "/" & strYear
                                End If
                            End If
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Required Field")).ToString = "True" Then
                                strPRREQ = "1"
                            Else
                                strPRREQ = "0"
                            End If
                        Else
                            strPRSEQ = strPRSEQ & "Š" & (intLoop + 1).ToString
                            strPRID = strPRID & "Š" & gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID")).ToString
                            ' The new-flag list grows in step with the ID list, so the flags line
                            ' up with their IDs by position.
                            If arrAdd.Contains(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID")).ToString) Then
                                strPRNEW = strPRNEW & "Š" & "1"
                            Else
                                strPRNEW = strPRNEW & "Š" & "0"
                            End If
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Data Type")).ToString.ToUpper <> "DATE" Then
                                strPRVAL = strPRVAL & "Š" & Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                            Else
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString) = "" Then
                                    strPRVAL = strPRVAL & "Š"
                                Else
                                    Dim dtDateTemp As Date
                                    dtDateTemp = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString)
                                    Dim strMonth, strDay, strYear As String
                                    strMonth = dtDateTemp.Month.ToString
                                    strYear = dtDateTemp.Year.ToString
                                    strDay = dtDateTemp.Day.ToString
                                    If dtDateTemp.Month < 10 Then
                                        strMonth = "0" & dtDateTemp.Month
                                    End If
                                    If dtDateTemp.Day < 10 Then
                                        strDay = "0" & dtDateTemp.Day
                                    End If
                                    strPRVAL = strPRVAL & "Š" & strMonth & "/" & strDay & "/" & strYear
                                End If
                            End If
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Required Field")).ToString = "True" Then
                                strPRREQ = strPRREQ & "Š" & "1"
                            Else
                                strPRREQ = strPRREQ & "Š" & "0"
                            End If
                        End If
                    Next
                    If strPRVAL Is Nothing Then
                        strPRVAL = ""
                    End If
                    strPRID = strPRID & "Š"
                    strPRVAL = strPRVAL & "Š"
                    strPRREQ = strPRREQ & "Š"
                    strPRSEQ = strPRSEQ & "Š"
                    strPRNEW = strPRNEW & "Š"
                    arrProcValueString.Add(strPRID)
                    arrProcValueString.Add(strPRVAL)
                    arrProcValueString.Add(strPRREQ)
                    arrProcValueString.Add(strPRSEQ)
                    arrProcValueString.Add(strPRNEW)
                    ' BLNFLUP is True only when at least one newly added property has a non-blank
                    ' default and the user answers Yes to message A243. In every other case False
                    ' is sent.
                    If arrAdd.Count > 0 Then
                        Dim Checkdefval As Boolean
                        For Each strTempdefval As String In arrAdd
                            ' LINQ over dtProp finds the row for this added ID. The first
                            ' non-blank default found ends both loops.
                            Dim dr = (From n In dtProp Where n("PropertyID") = strTempdefval Select n)
                            For Each drprop As DataRow In dr
                                If drprop("Default Value").ToString.Trim <> "" Then
                                    Checkdefval = True
                                    Exit For
                                End If
                            Next
                            If Checkdefval = True Then
                                Exit For
                            End If
                        Next
                        If Checkdefval Then
                            Dim dresult As DialogResult = XtraMessageBox.Show(Message("A243"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If dresult = Windows.Forms.DialogResult.Yes Then
                                arrProcValueString.Add(True)
                            Else
                                arrProcValueString.Add(False)
                            End If
                        Else
                            arrProcValueString.Add(False)
                        End If
                    Else
                        arrProcValueString.Add(False)
                    End If

                    ' Removed IDs are joined the same way. With none removed, the value is a lone
                    ' Š.
                    If arrRmv.Count > 0 Then
                        Dim intRmvn As Integer
                        For intRmvn = 0 To arrRmv.Count - 1
                            If intRmvn = 0 Then
                                strRemovelist = arrRmv(intRmvn)
                            Else
                                strRemovelist = strRemovelist & "Š" & arrRmv(intRmvn)
                            End If
                        Next
                    Else
                        strRemovelist = ""
                    End If
                    strRemovelist = strRemovelist & "Š"
                    arrProcValueString.Add(strRemovelist)
                    ' Parameter order must match the value order built above: ID, name,
                    ' description, the five Š lists, the Boolean, then the removal list.
                    objDB.storeProcedureNonQuery("UPDATEPROFILE", arrProcParmString, arrProcValueString)

                    WaitDialogFormClose(False)
                    DefaultCursorSB()
                Else
                    Dim dresult As DialogResult = XtraMessageBox.Show(Message("A13"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            ' Reached only after a successful add or update.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            ' On failure, besides logging, objDB.MemoryRefresh is called and the wait dialog and
            ' cursor are reset, leaving the form open for another try.
            objDB.MemoryRefresh()
            WaitDialogFormClose(False)
            DefaultCursorSB()
        Finally
            ' Both lists are released on every path, including the early exits.
            arrProcParmString = Nothing
            arrProcValueString = Nothing
        End Try
    End Sub
    'Function to check to ProfileName already exists
    Private Function ValidateName(Optional ByVal strID As String = "") As Boolean
        ' Compares the trimmed, upper-cased name with upper-cased stored names, with single quotes
        ' doubled. When an ID is given, that profile is excluded so an edit can keep its own name.
        ' The function falls through and returns False when no duplicate is found or the lookup
        ' throws.
        Try
            Dim aResult As String
            If strID = "" Then
                aResult = objDB.cmdExecuteScalar("select PROFILENAME from PROFILE where Upper(profilename) = '" & Replace(UCase(Trim(txtProfile.Text)), "'", "''") & "'", False)
            Else
                aResult = objDB.cmdExecuteScalar("select PROFILENAME from PROFILE where Upper(profilename) = '" & Replace(UCase(Trim(txtProfile.Text)), "'", "''") & "' and profileid <> '" & Replace(strID, "'", "''") & "'", False)
            End If
            ' Any scalar result other than the text "-1" counts as a duplicate: message A26 is
            ' shown and the function returns True.
            If aResult <> CStr(-1) Then
                XtraMessageBox.Show(Me, Message("A26"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProfile.Focus()
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    'For changing the order of Assigned Property -(Moving UP) 
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        ' Works only with exactly one selected row, and turns off multi-select until the grid
        ' regains focus. It swaps the focused row with the one above it by copying the upper row,
        ' removing it and reinserting it one position lower. For focus 3, row 2 is copied and
        ' removed (row 3 moves up to 2), then reinserted at 3, and focus goes to 2. Grid row
        ' handles are assumed to equal dtProp row positions.
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim propRowHandle As Integer
                propRowHandle = gvAssgProp.FocusedRowHandle
                ' The top row cannot move up.
                If propRowHandle = 0 Then
                    Exit Sub
                End If
                strPropID = CType(gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("PropertyID")), String)
                strPropName = CType(gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Property Name")), String)
                ' A DBNull description or default becomes an empty string in the copy.
                If gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Description")) IsNot DBNull.Value Then
                    strDesc = CType(gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Description")), String)
                Else
                    strDesc = ""
                End If
                strType = CType(gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Data Type")), String)
                ' Required Field's Boolean is carried as the text "True" or "False" and converted
                ' back when assigned to the Boolean column.
                strField = CType(gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Required Field")), String)
                If gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Default Value")) IsNot DBNull.Value Then
                    strValue = CType(gvAssgProp.GetRowCellValue(propRowHandle - 1, gvAssgProp.Columns("Default Value")), String)
                Else
                    strValue = ""
                End If

                drowProp = dtProp.NewRow
                drowProp(0) = strPropID
                drowProp(1) = strPropName
                drowProp(2) = strDesc
                drowProp(3) = strType
                drowProp(4) = strField
                drowProp(5) = strValue
                ' AcceptChanges after the removal makes it final, so InsertAt counts positions
                ' without a deleted row in the way.
                dtProp.Rows.RemoveAt(propRowHandle - 1)
                dtProp.AcceptChanges()
                dtProp.Rows.InsertAt(drowProp, propRowHandle)
                dtProp.AcceptChanges()
                gvAssgProp.RefreshData()
                ' Focus follows the row the user moved, now one position higher.
                gvAssgProp.FocusedRowHandle = propRowHandle - 1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'For changing the order of Assigned Property -(Moving Down)
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        ' Mirrors cmdUp_Click, except that the focused row itself is copied, removed and
        ' reinserted one position lower. For focus 1, row 1 is removed, row 2 moves up to 1, the
        ' copy goes in at 2, and focus follows it.
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim propRowHandle As Short
                propRowHandle = gvAssgProp.FocusedRowHandle
                ' The last row cannot move down.
                If propRowHandle = gvAssgProp.RowCount - 1 Then
                    Exit Sub
                End If
                strPropID = CType(gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("PropertyID")), String)
                strPropName = CType(gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Property Name")), String)
                If gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Description")) IsNot DBNull.Value Then
                    strDesc = CType(gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Description")), String)
                Else
                    strDesc = ""
                End If
                strType = CType(gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Data Type")), String)
                strField = CType(gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Required Field")), String)
                If gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Default Value")) IsNot DBNull.Value Then
                    strValue = gvAssgProp.GetRowCellValue(propRowHandle, gvAssgProp.Columns("Default Value")).ToString
                Else
                    strValue = ""
                End If

                drowProp = dtProp.NewRow
                drowProp(0) = strPropID
                drowProp(1) = strPropName
                drowProp(2) = strDesc
                drowProp(3) = strType
                drowProp(4) = strField
                drowProp(5) = strValue
                dtProp.Rows.RemoveAt(propRowHandle)
                dtProp.AcceptChanges()
                ' Inserting at the old handle plus one puts the row below its former neighbour,
                ' which has moved up into the vacated slot.
                dtProp.Rows.InsertAt(drowProp, propRowHandle + 1)
                dtProp.AcceptChanges()
                gvAssgProp.RefreshData()
                gvAssgProp.FocusedRowHandle = propRowHandle + 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'View default value according to their datatype
    Private Sub gvAssgProp_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvAssgProp.CellValueChanged
        Try
            ' Applies only while the Default Value column is focused, the date editor has armed
            ' blnhandle, and the row's type is DATE. The new text is cut at its first space, which
            ' drops any time part. blnhandle is cleared before the value is written back, so the
            ' CellValueChanged raised by that write skips this branch.
            If gvAssgProp.FocusedColumn Is gvAssgProp.Columns("Default Value") AndAlso blnhandle AndAlso gvAssgProp.GetRowCellValue(e.RowHandle, "Data Type").ToString.ToUpper = "DATE" Then
                If IsDBNull(gvAssgProp.GetRowCellValue(e.RowHandle, "Default Value")) = False Then
                    Dim strDate As String
                    Dim dtDate As String()
                    strDate = gvAssgProp.GetRowCellValue(e.RowHandle, "Default Value")
                    If strDate <> String.Empty Then
                        dtDate = New String(2) {}
                        dtDate = strDate.Split(" ")
                        blnhandle = False
                        gvAssgProp.SetRowCellValue(e.RowHandle, "Default Value", dtDate(0))
                    End If
                    blnhandle = False
                End If
                blnhandle = False
            End If
            gdAssgProp.Refresh()
            ' After any cell change in the row, the row's default value text is passed to
            ' CheckPropertyValue. When that returns True, the cell is blanked and message A11 is
            ' shown.
            If CheckPropertyValue(gvAssgProp.GetRowCellValue(e.RowHandle, "Default Value").ToString) Then
                gvAssgProp.SetRowCellValue(e.RowHandle, "Default Value", "")
                XtraMessageBox.Show(Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'Show default value according to their datatype
    Private Sub gvAssgProp_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvAssgProp.CustomRowCellEdit
        Dim dsCombovalue As DataTable
        Dim intLoopvalue As Integer
        Try
            ' The grid asks for a Default Value editor cell by cell, and the choice follows the
            ' row's Data Type. DATE gets a date editor and arms blnhandle for
            ' gvAssgProp_CellValueChanged. NUMERIC gets an integer-only spin editor, and STATIC
            ' gets a pick list. Any other type keeps the column's default text editor.
            If e.Column.FieldName = "Default Value" Then
                If gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")).ToString.ToUpper = "DATE" Then
                    rpiDate = New RepositoryItemDateEdit()
                    intRowhndl = e.RowHandle
                    blnhandle = True
                    ' Mask "d" is the culture's short date pattern, the same form
                    ' CustomColumnDisplayText shows.
                    rpiDate.Mask.EditMask = "d"
                    e.RepositoryItem = rpiDate

                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")).ToString.ToUpper = "NUMERIC" Then
                    rpiSpnNum = New RepositoryItemSpinEdit
                    e.RepositoryItem = rpiSpnNum
                    rpiSpnNum.IsFloatValue = False

                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")).ToString.ToUpper = "STATIC" Then
                    rpiCombo1 = New RepositoryItemComboBox
                    ' Typing is disabled, so only listed values can be chosen.
                    rpiCombo1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                    rpiCombo1.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                    ' Column 0 is PropertyID, so the list holds the stored PROPERTYVALUE entries
                    ' for this row's property. The query runs each time an editor is requested.
                    dsCombovalue = objDB.cmdDataTable("Select PROPERTYVALUE from PROPERTYVALUE where PROPERTYID ='" & Replace(Convert.ToString(gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns(0))), "'", "''") & "'")
                    For intLoopvalue = 0 To dsCombovalue.Rows.Count - 1
                        rpiCombo1.Items.Add(dsCombovalue.Rows(intLoopvalue).Item("PROPERTYVALUE"))
                    Next
                    ' The extra empty item lets the user clear a chosen value, since typing is
                    ' disabled.
                    rpiCombo1.Items.Add("")
                    e.RepositoryItem = rpiCombo1
                    dsCombovalue.Dispose()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvAssgProp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvAssgProp.GotFocus
        ' Restores multi-select, which the Up and Down buttons switch off.
        gvAssgProp.OptionsSelection.MultiSelect = True
    End Sub

    'Disable and Enables the buttons
    Private Sub EnableDisableBtn()
        Try
            ' Add buttons need rows in the available grid. Remove and move buttons need rows in
            ' the assigned grid.
            If gvAvailProp.RowCount = 0 Then
                cmdAdd.Enabled = False
                cmdAddAll.Enabled = False
            Else
                cmdAdd.Enabled = True
                cmdAddAll.Enabled = True
            End If
            If gvAssgProp.RowCount = 0 Then
                cmdRemove.Enabled = False
                cmdRemoveAll.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False
            Else
                cmdRemove.Enabled = True
                cmdRemoveAll.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub chkreqfield_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkreqfield.CheckedChanged
        Try
            ' Flips the Required Field value stored for the focused row and commits it to dtProp
            ' at once.
            If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("Required Field")) = False Then
                gvAssgProp.SetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("Required Field"), True)
            Else
                gvAssgProp.SetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("Required Field"), False)
            End If
            dtProp.AcceptChanges()
            gvAssgProp.RefreshData()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvAssgProp_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvAssgProp.CustomColumnDisplayText
        Try
            ' Only the display text changes, not the stored value. A non-blank DATE default is
            ' converted to Date with the current culture and shown in short date form. DBNull,
            ' blank and single-space defaults, such as those of newly added rows, keep their
            ' normal display.
            If e.Column Is gvAssgProp.Columns("Default Value") Then
                Dim dt As Date
                dt = Nothing
                If gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")).ToString.ToUpper = "DATE" Then
                    If IsDBNull(gvAssgProp.GetRowCellValue(e.RowHandle, e.Column)) = False AndAlso gvAssgProp.GetRowCellValue(e.RowHandle, e.Column).trim <> "" Then
                        dt = gvAssgProp.GetRowCellValue(e.RowHandle, e.Column)
                    Else
                        Exit Sub
                    End If
                    e.DisplayText = dt.ToShortDateString
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
