' Lets the user create a profile or edit an existing one, where a profile is a named list of
' properties, each with a required flag and a default value. On load, PropertyTable builds dtProp
' behind the assigned grid. In create mode the available grid lists every row of PROPERTIES; in
' edit mode ProfPropData_Display loads the profile's properties and takes them out of the
' available list. The add, remove, up and down buttons move rows between the two grids or reorder
' dtProp, while the grid events choose a default-value editor per data type and trim date values.
' Save_Data writes PROFILE and PROFILEPROPERTIES. When editing, it also compares arrOld with the
' current grid to add or delete the matching fileprofile rows.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors.Repository
Namespace DranoLia
Partial Public Class frmAddProfile

    ''' <summary>
    ''' With no arguments, intSaveMode keeps the Short default 0 and strProfID stays Nothing, so the
    ''' form opens in create mode.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub
    ''' <summary>
    ''' A mode of 0 creates a new profile. Any other value loads and saves strProfID as an existing
    ''' profile, and only 1 also records its starting property IDs in arrOld during Load.
    ''' </summary>
    Public Sub New(ByVal intSaveMode As Short, Optional ByVal strProfID As String = "PF0000")
        MyBase.New()
        Me.intSaveMode = intSaveMode
        Me.strProfID = strProfID
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Read by Load to choose how the grids are filled, and by Save_Data to choose between the
    ''' create path and the edit path.
    ''' </summary>
    Private intSaveMode As Short
    ''' <summary>
    ''' Key of the profile being edited. In create mode Save_Data overwrites it with the GetMaxNo
    ''' result before any insert uses it.
    ''' </summary>
    Private strProfID As String
    ''' <summary>
    ''' Declared WithEvents so that CheckedChanged reaches chkreqfield_CheckedChanged.
    ''' AssigPropGrid_Setup creates a new instance on every call, and this field follows the latest
    ''' one.
    ''' </summary>
    Private WithEvents chkreqfield As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Backs the available grid through its first table. Rows deleted from gvAvailProp are removed
    ''' from this table, and RemoveProperty(1) replaces it with a fresh query.
    ''' </summary>
    Private dsProperty As DataSet
    ''' <summary>
    ''' Loop counter shared by several methods, so none of them may rely on its value after calling
    ''' another.
    ''' </summary>
    Private intLoop As Integer
    ''' <summary>
    ''' Row handles selected in gvAvailProp at the time AddProperty(0) runs. It is sorted before the
    ''' rows are deleted.
    ''' </summary>
    Private intPropSelectRows() As Integer
    Private intAddMode As Short
    Private intRemoveMode As Short
    ''' <summary>
    ''' These editors are rebuilt by gvAssgProp_CustomRowCellEdit each time a Default Value cell
    ''' asks for one.
    ''' </summary>
    Dim rpiDate As RepositoryItemDateEdit
    Dim rpiCombo1 As RepositoryItemComboBox
    Dim rpiCombo2 As RepositoryItemComboBox
    Dim rpiSpnNum As RepositoryItemSpinEdit
    ''' <summary>
    ''' Set together by CustomRowCellEdit for a Date row; gvAssgProp_CellValueChanged reads blnhandle.
    ''' </summary>
    Dim intRowhndl As Short
    ''' <summary>
    ''' CellValueChanged sets it back to False once a date value has been trimmed.
    ''' </summary>
    Dim blnhandle As Boolean

    ''' <summary>
    ''' arrOld holds the IDs assigned at load, or those the documents were last given by an edit
    ''' save. The other three are filled only by an edit save.
    ''' </summary>
    Dim arrOld As ArrayList
    ''' <summary>
    ''' Property IDs in the assigned grid at save time, sorted so that BinarySearch can be used on
    ''' it.
    ''' </summary>
    Dim arrNew As ArrayList
    ''' <summary>
    ''' IDs present in arrNew but absent from arrOld. Each one gets an empty fileprofile row for
    ''' every document that uses the profile.
    ''' </summary>
    Dim arrAdd As ArrayList
    ''' <summary>
    ''' IDs present in arrOld but absent from arrNew. Their fileprofile rows for this profile are
    ''' deleted.
    ''' </summary>
    Dim arrRmv As ArrayList

    Dim dcolProp As DataColumn
    ''' <summary>
    ''' Data source of gdAssgProp. Its column order is PropertyID, Property Name, Description, Data
    ''' Type, Required Field, Default Value, and the code that writes rows by index 0 to 5 depends
    ''' on that order.
    ''' </summary>
    Dim dtProp As DataTable
    Dim drowProp As DataRow
    ''' <summary>
    ''' Scratch copies of one row's cells, used by cmdUp and cmdDown while a row is moved. Save_Data
    ''' also reuses strPropID.
    ''' </summary>
    Private strPropID As String
    Private strPropName As String
    Private strDesc As String
    Private strType As String
    Private strField As String
    Private strValue As String
    ''' <summary>
    ''' The order of steps matters. PropertyTable must create dtProp before ProfPropData_Display
    ''' adds rows to it, and arrOld is read only after the assigned grid holds the loaded rows.
    ''' </summary>
    Private Sub frmAddProfile_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)

            txtProfile.Properties.MaxLength = 250
            txtDescr.Properties.MaxLength = 450

            txtProfile.Focus()
            ' Runs in both modes because the assigned grid always starts from an empty dtProp.
            PropertyTable()
            If intSaveMode = 0 Then
                ' Create mode: nothing is assigned yet, so every property starts in the available
                ' list.
                dsProperty = New DataSet
                dsProperty = objDB.cmdDataset("Select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE from PROPERTIES")
                gdAvailProp.DataSource = dsProperty.Tables(0)
                gvAvailProp.RefreshData()
            Else
                ProfPropData_Display()
            End If
            ' Column setup runs after both grids are bound, because the columns are looked up by
            ' name.
            AvailPropGrid_Setup()
            AssigPropGrid_Setup()
            ' The buttons start enabled or disabled according to how many rows each grid holds.
            EnableDisableBtn()

            ' The lists are created in both modes. In create mode they stay empty because
            ' Save_Data's create path never uses them.
            arrOld = New ArrayList
            arrNew = New ArrayList
            arrAdd = New ArrayList
            arrRmv = New ArrayList

            If intSaveMode = 1 Then
                Dim intRwLoop As Integer = 0
                ' Records the assigned IDs as they stood at load, which is the baseline Save_Data
                ' compares against when adjusting documents.
                For intRwLoop = 0 To gvAssgProp.RowCount - 1
                    arrOld.Add(gvAssgProp.GetRowCellValue(intRwLoop, gvAssgProp.Columns("PropertyID")))
                Next
            End If

        Catch ex As Exception
            ' Errors are always logged and shown in full only when Show_Error is set, and the form
            ' stays open. The other handlers in this form follow the same pattern.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Creates an empty table of six string columns and binds it to the assigned grid. The column
    ''' names, including those with spaces, are the keys that every other method uses to look up
    ''' columns.
    ''' </summary>
    Private Sub PropertyTable()
        Try

            Dim drow As DataRow

            dtProp = New DataTable("PROPERTIES")
            dcolProp = New DataColumn
            ' Every column is a string, including Required Field, which holds "0" or "1", and
            ' Default Value, which holds dates as short-date text.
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
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.Caption = "Field Required"
            dcolProp.ColumnName = "Required Field"
            dtProp.Columns.Add(dcolProp)

            dcolProp = New DataColumn
            dcolProp.DataType = System.Type.GetType("System.String")
            dcolProp.ColumnName = "Default Value"
            dtProp.Columns.Add(dcolProp)

            For Each drow In dtProp.Rows
                If drow("Data Type") = "Date" Then
                    If Not ((drow("Default Value").ToString() Is Nothing) Or drow("Default Value").ToString() = "") Then
                        drow("Default Value") = formatdate(drow("Default Value"))
                    End If
                End If
            Next
            ' Binding lets gvAssgProp generate its columns from dtProp, which AssigPropGrid_Setup
            ' then needs to find by name.
            gdAssgProp.DataSource = dtProp
            AssigPropGrid_Setup()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Locks the name and type columns, hides the ID and description while keeping them readable
    ''' through GetRowCellValue, and attaches the required-field check editor.
    ''' </summary>
    Private Sub AssigPropGrid_Setup()
        Try
            gvAssgProp.Columns("Property Name").OptionsColumn.AllowEdit = False
            gvAssgProp.Columns("Data Type").OptionsColumn.AllowEdit = False

            gvAssgProp.Columns("PropertyID").VisibleIndex = -1
            gvAssgProp.Columns("Description").VisibleIndex = -1

            gvAssgProp.Columns("Property Name").Caption = "Property"
            gvAssgProp.Columns("Data Type").Caption = "Type"
            gvAssgProp.Columns("Property Name").Width = 50
            gvAssgProp.Columns("Data Type").Width = 25

            gvAssgProp.Columns("Required Field").Width = 40
            gvAssgProp.Columns("Required Field").Caption = "Field Required?"
            gvAssgProp.Columns("Required Field").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

            ' Sorting is switched off on the shown columns. cmdUp and cmdDown use the focused row
            ' handle as an index into dtProp.Rows, and that only matches while the view keeps the
            ' table's order.
            gvAssgProp.Columns("Required Field").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

            gvAssgProp.Columns("Property Name").OptionsColumn.AllowMove = False
            gvAssgProp.Columns("Data Type").OptionsColumn.AllowMove = False

            gvAssgProp.Columns("Property Name").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvAssgProp.Columns("Data Type").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvAssgProp.Columns("Default Value").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

            ' The check editor maps checked to "1", unchecked to "0" and grayed to DBNull. This
            ' matches the "0" and "1" strings that AddProperty writes and that Save_Data stores as
            ' REQUIREDFIELD.
            chkreqfield = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            chkreqfield.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            chkreqfield.ValueChecked = "1"
            chkreqfield.ValueUnchecked = "0"
            chkreqfield.ValueGrayed = DBNull.Value
            gdAssgProp.RepositoryItems.Add(chkreqfield)
            gvAssgProp.Columns("Required Field").ColumnEdit = chkreqfield
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the profile's assigned properties into dtProp, then reloads the full property list and
    ''' removes from it every property already assigned.
    ''' </summary>
    Private Sub ProfPropData_Display()
        Try
            Dim fbDataReader As FbDataReader
            ' The join returns one row per assigned property, and each row repeats the profile
            ' name and description. A profile with no PROFILEPROPERTIES rows returns nothing, so
            ' the text boxes stay empty. Quotes in strProfID are doubled so the value stays inside
            ' the SQL string literal.
            fbDataReader = objDB.cmdExecuteReader("select profile.profileid,profile.profilename,profile.profiledesc,profileproperties.profileid,profileproperties.propertyid,profileproperties.requiredfield,profileproperties.defaultvalue,properties.propertyid,properties.propertyname,properties.propertydesc,properties.datatype from profile,properties,profileproperties where (Profile.profileid='" & Replace(strProfID, "'", "''") & "') and (profileproperties.profileid='" & Replace(strProfID, "'", "''") & "') and (profileproperties.propertyid=properties.propertyid)")
            While fbDataReader.Read()
                txtProfile.Text = CType(fbDataReader("PROFILENAME"), String)
                ' A null description is shown as empty text.
                If Not fbDataReader("PROFILEDESC") Is DBNull.Value Then
                    txtDescr.Text = CType(fbDataReader("PROFILEDESC"), String)
                Else
                    txtDescr.Text = ""
                End If
                drowProp = dtProp.NewRow
                ' Cells are written by position, following the column order set up in
                ' PropertyTable.
                drowProp(0) = fbDataReader("PROPERTYID")
                drowProp(1) = fbDataReader("PROPERTYNAME")
                drowProp(2) = fbDataReader("PROPERTYDESC")
                drowProp(3) = fbDataReader("DATATYPE")
                drowProp(4) = fbDataReader("REQUIREDFIELD")
                drowProp(5) = fbDataReader("DEFAULTVALUE")
                ' Date defaults are stored as month/day/year and held in the grid as the current
                ' culture's short date.
                Dim datStored As Date
                ' Only text in exactly two-digit month, two-digit day and four-digit year form is
                ' converted. Anything else stays as it was read. Save_Data pads its output to this
                ' same form.
                If fbDataReader("DATATYPE").ToString = "Date" AndAlso Date.TryParseExact(fbDataReader("DEFAULTVALUE").ToString, "MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, datStored) Then
                    drowProp(5) = datStored.ToShortDateString
                End If
                dtProp.Rows.Add(drowProp)
            End While
            fbDataReader.Close()
            objDB.fbCmd.Dispose()

            dsProperty = New DataSet
            ' dsProperty is passed in to be filled, and AvailPropGrid_Setup then binds its first
            ' table to the grid.
            objDB.cmdDataset("Select PropertyID,PropertyName,PropertyDesc,Datatype from Properties", dsProperty, "PROPERTIES")
            AvailPropGrid_Setup()
            ' Holds the assigned IDs. With no assigned rows the array is empty, so nothing is
            ' removed from the available list.
            Dim strTemp(gvAssgProp.RowCount - 1) As String
            For intLoop = 0 To gvAssgProp.RowCount - 1
                strTemp(intLoop) = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID"))
            Next intLoop

            ' The loop walks the handles from the last to the first so that deleting a row does
            ' not shift the handles still to be visited.
            For intLoop = (gvAvailProp.RowCount - 1) To 0 Step -1
                Dim j As Integer
                For j = 0 To strTemp.Length - 1
                    If strTemp(j) = gvAvailProp.GetRowCellValue(intLoop, gvAvailProp.Columns("PROPERTYID")) Then
                        gvAvailProp.DeleteRow(intLoop)
                    End If
                Next j
            Next intLoop
            gvAvailProp.RefreshData()
            gvAssgProp.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds gdAvailProp to dsProperty's first table, hides the ID and sorts the list by name.
    ''' Row handles therefore follow name order rather than table order.
    ''' </summary>
    Private Sub AvailPropGrid_Setup()
        Try
            gdAvailProp.DataSource = dsProperty.Tables(0)
            gvAvailProp.Columns("PROPERTYID").VisibleIndex = -1
            gvAvailProp.Columns("PROPERTYNAME").Caption = "Property"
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
            gvAvailProp.MoveFirst()
            gvAvailProp.Columns("PROPERTYNAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' After a move, the focus returns to the first row of both grids.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            AddProperty(0)
            EnableDisableBtn()
            gvAvailProp.MoveFirst()
            gvAssgProp.MoveFirst()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 moves the rows selected in the available grid and any other mode moves all of them.
    ''' Each new assigned row starts as not required, with a single space as its default.
    ''' </summary>
    Private Sub AddProperty(ByVal intAddMode As Short)
        Try
            Dim i As Integer

            If intAddMode = 0 Then
                If gvAvailProp.SelectedRowsCount > 0 Then
                    ' The selected handles are copied into dtProp before any deletion, because
                    ' each deletion shifts the handles of later rows.
                    intPropSelectRows = gvAvailProp.GetSelectedRows
                    For intLoop = 0 To gvAvailProp.SelectedRowsCount - 1
                        drowProp = dtProp.NewRow
                        drowProp(0) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYID")
                        drowProp(1) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYNAME")
                        drowProp(2) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "PROPERTYDESC")
                        drowProp(3) = gvAvailProp.GetRowCellValue(intPropSelectRows(intLoop), "DATATYPE")
                        drowProp(4) = "0"
                        drowProp(5) = " "
                        dtProp.Rows.Add(drowProp)
                    Next
                    dtProp.AcceptChanges()
                    ' The handles are deleted from highest to lowest. For example, selected
                    ' handles {5,2} are sorted to {2,5}, then 5 is deleted and then 2, so row 2 is
                    ' still where it was.
                    Array.Sort(intPropSelectRows)
                    For i = intPropSelectRows.Length - 1 To 0 Step -1
                        gvAvailProp.DeleteRow(intPropSelectRows(i))
                    Next
                    gvAvailProp.RefreshData()
                    gvAssgProp.RefreshData()
                End If
            Else
                If gvAvailProp.DataRowCount > 0 Then
                    ' Copies every data row into dtProp in the available grid's name order.
                    For intLoop = 0 To gvAvailProp.DataRowCount - 1
                        drowProp = dtProp.NewRow
                        drowProp(0) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYID")
                        drowProp(1) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYNAME")
                        drowProp(2) = gvAvailProp.GetRowCellValue(intLoop, "PROPERTYDESC")
                        drowProp(3) = gvAvailProp.GetRowCellValue(intLoop, "DATATYPE")
                        drowProp(4) = "0"
                        drowProp(5) = " "
                        dtProp.Rows.Add(drowProp)
                    Next
                    ' VB evaluates the For bound once, so a list of 4 rows deletes handle 0 four
                    ' times and leaves the view empty.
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
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Closes without writing anything. All database writes happen in Save_Data.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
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
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            RemoveProperty(0)
            gvAssgProp.MoveFirst()
            gvAvailProp.MoveFirst()
            EnableDisableBtn()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 returns the selected assigned rows to the available grid. Any other mode clears
    ''' dtProp and reloads the full property list from the database instead of merging rows back.
    ''' </summary>
    Private Sub RemoveProperty(ByVal intRemoveMode As Short)
        Try
            If intRemoveMode = 0 Then
                If gvAssgProp.SelectedRowsCount > 0 Then
                    Dim intSelRows() As Integer = gvAssgProp.GetSelectedRows
                    Dim i As Integer
                    Dim intRow As Integer
                    For i = 0 To gvAssgProp.SelectedRowsCount - 1
                        ' AddNewRow focuses the new row, so FocusedRowHandle addresses it while
                        ' its four cells are set.
                        gvAvailProp.AddNewRow()
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYID", gvAssgProp.GetRowCellValue(intSelRows(i), gvAssgProp.Columns("PropertyID")))
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYNAME", gvAssgProp.GetRowCellValue(intSelRows(i), gvAssgProp.Columns("Property Name")))
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "PROPERTYDESC", gvAssgProp.GetRowCellValue(intSelRows(i), gvAssgProp.Columns("Description")))
                        gvAvailProp.SetRowCellValue(gvAvailProp.FocusedRowHandle, "DATATYPE", gvAssgProp.GetRowCellValue(intSelRows(i), gvAssgProp.Columns("Data Type")))
                    Next i
                    ' Deleted from the highest handle to the lowest, as in AddProperty, so the
                    ' remaining handles stay valid.
                    Array.Sort(intSelRows)
                    For intRow = intSelRows.Length - 1 To 0 Step -1
                        gvAssgProp.DeleteRow(intSelRows(intRow))
                    Next
                    dtProp.AcceptChanges()
                    gvAssgProp.RefreshData()
                End If
            Else
                ' When nothing is assigned, the available list is left as it is.
                If gvAssgProp.RowCount > 0 Then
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
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
        End Try
    End Sub
    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            RemoveProperty(1)
            EnableDisableBtn()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save_Data()
    End Sub
    ''' <summary>
    ''' Checks the name, then either creates the profile with its property rows, or updates it,
    ''' adjusts the documents that use it and rewrites its property rows. The form closes only when
    ''' no path stops early.
    ''' </summary>
    Private Sub Save_Data()
        Dim alQryFields As ArrayList
        Dim alQryValue As ArrayList

        Try
            Dim strSetAccess, strDefValue As String
            Dim date1, date2 As Date
            Dim default_month, default_year As String
            Dim alDefault_day As String
            Dim Defaultds As DataSet
            Dim iRowCount As Integer
            Dim iRowLoop As Integer
            ' A blank or whitespace-only name stops the save and returns focus to the name box.
            If txtProfile.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A12"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProfile.Focus()
                Exit Sub
            End If
            If intSaveMode = 0 Then
                ' The new ID is taken before the duplicate-name check. If the check fails, nothing
                ' has been written yet.
                strProfID = GetMaxNo("PROFILEID", "PROFILE", "PF", 6)
                ' Passing an empty ID compares the name against every existing profile.
                If ValidateName("") Then
                    Exit Sub
                End If
                ' A profile must have at least one property; otherwise the save stops with a
                ' message.
                If gvAssgProp.RowCount > 0 Then

                    ' Field names and values are paired by position for the ADDPROFILE procedure:
                    ' PRID with the ID, PNAME with the name and PDESC with the description.
                    alQryFields = New ArrayList
                    alQryFields.Add("PRID")
                    alQryFields.Add("PNAME")
                    alQryFields.Add("PDESC")
                    alQryValue = New ArrayList
                    alQryValue.Add(strProfID)
                    alQryValue.Add(Trim(txtProfile.Text))
                    alQryValue.Add(Trim(txtDescr.Text))

                    ' The profile row is written before its property rows, which refer to its ID.
                    objDB.storeProcedureNonQuery("ADDPROFILE", alQryFields, alQryValue)  ''INSERTING THE DATA 

                    For intLoop = 0 To gvAssgProp.RowCount - 1
                        ' Reset for each row so that one row's default never carries over to the
                        ' next.
                        strDefValue = ""
                        strPropID = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID"))
                        ' Holds "0" or "1". Later, If strSetAccess uses VB's string-to-Boolean
                        ' conversion, which parses numeric text, so "1" is True and "0" is False.
                        strSetAccess = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Required Field"))

                        ' Or evaluates both sides. For a DBNull cell, ToString gives "", so both
                        ' sides are False and strDefValue stays "". Any other value enters the
                        ' branch.
                        If (Not gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")) Is DBNull.Value) Or (Not gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString.Trim = "") Then
                            ' Non-date defaults are stored trimmed, so AddProperty's single space
                            ' is saved as empty.
                            If Not (gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Data Type")) = "Date") Then
                                strDefValue = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")))
                            Else
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value"))) = "" Then
                                    strDefValue = ""
                                Else
                                    date1 = Nothing
                                    ' The short-date text held in the grid is converted to a Date
                                    ' through VB's current-culture conversion.
                                    date1 = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")))
                                    default_month = (date1.Month).ToString
                                    default_year = (date1.Year).ToString
                                    alDefault_day = (date1.Day).ToString
                                    ' Pads the month and day to two digits. For example, month 3
                                    ' and day 7 give "03/07/" followed by the year, the MM/dd/yyyy
                                    ' form that ProfPropData_Display parses back.
                                    If date1.Month < 10 Then
                                        default_month = "0" & date1.Month
                                    End If
                                    If date1.Day < 10 Then
                                        alDefault_day = "0" & date1.Day
                                    End If
                                    strDefValue = default_month & "/" & alDefault_day & "/" & default_year
                                End If
                            End If
                        End If
                        ' The two inserts differ only in the REQUIREDFIELD literal.
                        If strSetAccess Then
                            objDB.cmdExecuteNonQuery("insert into PROFILEPROPERTIES (PROFILEID,PROPERTYID,REQUIREDFIELD,DEFAULTVALUE) VALUES('" & Replace(strProfID, "'", "''") & "','" & Replace(strPropID, "'", "''") & "','1','" & Replace(strDefValue, "'", "''") & "')", Nothing, Nothing)
                        Else
                            objDB.cmdExecuteNonQuery("insert into PROFILEPROPERTIES (PROFILEID,PROPERTYID,REQUIREDFIELD,DEFAULTVALUE) VALUES('" & Replace(strProfID, "'", "''") & "','" & Replace(strPropID, "'", "''") & "','0','" & Replace(strDefValue, "'", "''") & "')", Nothing, Nothing)
                        End If

                    Next
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A13"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                If gvAssgProp.RowCount > 0 Then
                    ' The name check excludes strProfID, so the profile may keep its own name.
                    If ValidateName(strProfID) Then
                        Exit Sub ''Cheking Same name here
                    End If
                    ' Paired with DefaultCursorProf at the end of the edit path.
                    WaitCursor()
                    Dim intRwLoop1 As Integer = 0
                    ' Emptied first, so a save tried again after a failed one compares only the
                    ' current grid with arrOld.
                    arrNew.Clear()
                    arrAdd.Clear()
                    arrRmv.Clear()
                    For intRwLoop1 = 0 To gvAssgProp.RowCount - 1
                        arrNew.Add(gvAssgProp.GetRowCellValue(intRwLoop1, gvAssgProp.Columns("PropertyID")))
                    Next
                    ' BinarySearch needs sorted lists, and a negative result means the ID is
                    ' absent. For example, arrOld {A,B} and arrNew {B,C} give arrAdd {C} and
                    ' arrRmv {A}.
                    arrOld.Sort()
                    arrNew.Sort()
                    intRwLoop1 = 0
                    For intRwLoop1 = 0 To arrNew.Count - 1
                        If arrOld.BinarySearch(arrNew(intRwLoop1)) < 0 Then
                            arrAdd.Add(arrNew(intRwLoop1))
                        End If
                    Next
                    For intRwLoop1 = 0 To arrOld.Count - 1
                        If arrNew.BinarySearch(arrOld(intRwLoop1)) < 0 Then
                            arrRmv.Add(arrOld(intRwLoop1))
                        End If
                    Next
                    Dim Fileds As String
                    Dim Value As String
                    Defaultds = New DataSet
                    WaitDialogFrm("Updating data")

                    ' Documents are adjusted only when fileprofile already has rows for this
                    ' profile.
                    iRowCount = CInt(objDB.cmdExecuteScalar("select count(*) from fileprofile where profileid='" & Replace(strProfID, "'", "''") & "'", False))
                    If iRowCount > 0 Then
                        If arrRmv.Count > 0 Then
                            For intRwLoop1 = 0 To arrRmv.Count - 1
                                Value = arrRmv(intRwLoop1)
                                ' Deletes the values of each removed property from every document
                                ' that uses this profile.
                                objDB.cmdExecuteNonQuery("delete from fileprofile where profileid='" & Replace(strProfID, "'", "''") & "' and propertyid='" & Replace(Value, "'", "''") & "'", Nothing, Nothing)
                                objDB.MemoryRefresh()
                            Next
                        End If
                        Defaultds = New DataSet
                        ' File IDs are read after the deletions. Each one gets one empty-valued
                        ' row per added property, so 3 files and 2 added IDs produce 6 inserts.
                        Defaultds = objDB.cmdDataset("select distinct fileid from fileprofile where profileid='" & Replace(strProfID, "'", "''") & "'")
                        If arrAdd.Count > 0 Then
                            For iRowLoop = 0 To Defaultds.Tables(0).Rows.Count - 1
                                For intRwLoop1 = 0 To arrAdd.Count - 1
                                    Fileds = Defaultds.Tables(0).Rows(iRowLoop).Item(0).ToString
                                    Value = arrAdd(intRwLoop1)
                                    objDB.cmdExecuteNonQuery("insert into fileprofile (FILEID,PROPERTYID,PROPERTYVALUE,PROFILEID) VALUES ('" & Replace(Fileds, "'", "''") & "', '" & Replace(Value, "'", "''") & "','','" & Replace(strProfID, "'", "''") & "')", Nothing, Nothing)

                                Next
                            Next
                        End If

                    End If
                    ' The documents now follow the grid, so a save tried again after a later
                    ' failure does not add or remove their properties a second time.
                    arrOld = arrNew.Clone()
                    objDB.MemoryRefresh()
                    WaitDialogFormClose(False)
                    ' Every PROFILEPROPERTIES row for the profile is deleted and then rewritten
                    ' from the grid, rather than updated row by row.
                    objDB.cmdExecuteNonQuery("Delete from PROFILEPROPERTIES where profileid ='" & Replace(strProfID, "'", "''") & "' ", Nothing, Nothing)  '' DELETE THE VALUE FROM THE PROFILEPROPERTIES TABLE

                    ' UPDATEPROFILE takes PFID, PFNAME and PFDESC, paired by position with the
                    ' values, unlike ADDPROFILE's parameter names.
                    alQryFields = New ArrayList
                    alQryFields.Add("PFID")
                    alQryFields.Add("PFNAME")
                    alQryFields.Add("PFDESC")
                    alQryValue = New ArrayList
                    alQryValue.Add(strProfID)
                    alQryValue.Add(Trim(txtProfile.Text))
                    alQryValue.Add(Trim(txtDescr.Text))

                    objDB.storeProcedureNonQuery("UPDATEPROFILE", alQryFields, alQryValue)

                    For intLoop = 0 To gvAssgProp.RowCount - 1
                        strDefValue = ""
                        strPropID = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PropertyID"))
                        strSetAccess = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Required Field"))

                        If (Not gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")) Is DBNull.Value) Or (Not gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")).ToString.Trim = "") Then
                            If Not (gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Data Type")) = "Date") Then
                                ' As on the create path, non-date defaults are stored trimmed, so
                                ' the single space set by AddProperty is saved as empty.
                                strDefValue = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value")))
                            Else
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value"))) = "" Then
                                    strDefValue = ""
                                Else
                                    date2 = Nothing
                                    ' Converted and padded to MM/dd/yyyy exactly as on the create
                                    ' path.
                                    date2 = Trim((gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("Default Value"))))
                                    default_month = (date2.Month).ToString
                                    default_year = (date2.Year).ToString
                                    alDefault_day = (date2.Day).ToString
                                    If date2.Month < 10 Then
                                        default_month = "0" & date2.Month
                                    End If
                                    If date2.Day < 10 Then
                                        alDefault_day = "0" & date2.Day
                                    End If
                                    strDefValue = default_month & "/" & alDefault_day & "/" & default_year
                                End If
                            End If
                        End If
                        If strSetAccess Then
                            objDB.cmdExecuteNonQuery("Insert into PROFILEPROPERTIES (PROFILEID,PROPERTYID,REQUIREDFIELD,DEFAULTVALUE) VALUES('" & Replace(strProfID, "'", "''") & "','" & Replace(strPropID, "'", "''") & "','1','" & Replace(strDefValue, "'", "''") & "')", Nothing, Nothing)
                        Else
                            objDB.cmdExecuteNonQuery("insert into PROFILEPROPERTIES (PROFILEID,PROPERTYID,REQUIREDFIELD,DEFAULTVALUE) VALUES('" & Replace(strProfID, "'", "''") & "','" & Replace(strPropID, "'", "''") & "','0','" & Replace(strDefValue, "'", "''") & "')", Nothing, Nothing)
                        End If
                    Next
                    DefaultCursorProf()
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A13"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ' A failed save is reported and keeps the dialog open, so it can be corrected and
            ' saved again.
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, ex.Message, strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Finally
            ' Finally runs on every exit, including the Exit Sub statements inside the Try, so
            ' both lists are released whether the save succeeded, failed or stopped early.
            alQryValue = Nothing
            alQryFields = Nothing
        End Try

        ' Reached only after a successful save. The Exit Sub paths above skip it and leave the
        ' dialog open for correction.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True and shows a message when a profile with the same trimmed name exists, compared
    ''' case-insensitively through UCase and Upper. Given an ID, that profile is left out. Otherwise
    ''' it falls through to the Boolean default, False.
    ''' </summary>
    Private Function ValidateName(Optional ByVal strID As String = "") As Boolean
        Try

            Dim strTitleName As String
            If strID = "" Then
                strTitleName = objDB.cmdExecuteScalar("select PROFILENAME from PROFILE where Upper(profilename) = '" & Replace(UCase(Trim(txtProfile.Text)), "'", "''") & "'", False)
            Else
                strTitleName = objDB.cmdExecuteScalar("select PROFILENAME from PROFILE where Upper(profilename) = '" & Replace(UCase(Trim(txtProfile.Text)), "'", "''") & "' and profileid <> '" & Replace(strID, "'", "''") & "'", False)
            End If
            ' Any result other than the text "-1" counts as a name that is already taken.
            If strTitleName <> CStr(-1) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A26"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProfile.Focus()
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Acts only when exactly one row is selected. It copies the row above the focused one, removes
    ''' it and inserts the copy at the focused index. For focused row 3, row 2 is removed, the
    ''' focused row becomes row 2, the copy goes in at 3, and the focus is set to 2.
    ''' </summary>
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                ' Multi-select is switched off here, and gvAssgProp_GotFocus switches it back on.
                gvAssgProp.OptionsSelection.MultiSelect = False
                Dim intEditRow As Integer
                intEditRow = gvAssgProp.FocusedRowHandle
                ' The top row cannot move up.
                If intEditRow = 0 Then Exit Sub
                strPropID = gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("PropertyID"))
                strPropName = gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Property Name"))

                ' In the copy, a DBNull description or default becomes "".
                If Not gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Description")) Is DBNull.Value Then
                    strDesc = gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Description"))
                Else
                    strDesc = ""
                End If
                strType = gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Data Type"))
                strField = gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Required Field"))
                If Not gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Default Value")) Is DBNull.Value Then
                    strValue = gvAssgProp.GetRowCellValue(intEditRow - 1, gvAssgProp.Columns("Default Value"))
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
                dtProp.Rows.RemoveAt(intEditRow - 1)
                dtProp.AcceptChanges()
                dtProp.Rows.InsertAt(drowProp, intEditRow)
                dtProp.AcceptChanges()
                gvAssgProp.RefreshData()
                gvAssgProp.FocusedRowHandle = intEditRow - 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies the focused row itself, removes it and inserts it one place lower. In 4 rows, focused
    ''' row 1 is removed, inserted at 2 and the focus moves to 2. The last row cannot move down.
    ''' </summary>
    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        Try
            If gvAssgProp.SelectedRowsCount = 1 Then
                gvAssgProp.OptionsSelection.MultiSelect = False

                Dim intEditRow As Int16

                intEditRow = gvAssgProp.FocusedRowHandle
                If intEditRow = gvAssgProp.RowCount - 1 Then Exit Sub
                strPropID = gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("PropertyID"))
                strPropName = gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Property Name"))

                If Not gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Description")) Is DBNull.Value Then
                    strDesc = gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Description"))
                Else
                    strDesc = ""
                End If
                strType = gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Data Type"))
                strField = gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Required Field"))
                If Not gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Default Value")) Is DBNull.Value Then
                    strValue = gvAssgProp.GetRowCellValue(intEditRow, gvAssgProp.Columns("Default Value"))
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

                ' AcceptChanges commits each change to dtProp before the grid is refreshed.
                dtProp.Rows.RemoveAt(intEditRow)
                dtProp.AcceptChanges()
                dtProp.Rows.InsertAt(drowProp, intEditRow + 1)
                dtProp.AcceptChanges()
                gvAssgProp.RefreshData()
                gvAssgProp.FocusedRowHandle = intEditRow + 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' For date defaults, strips what follows the first space. Then, for any changed cell, it
    ''' blanks the row's default and shows a message when CheckPropertyValue returns True for the
    ''' default's text.
    ''' </summary>
    Private Sub gvAssgProp_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvAssgProp.CellValueChanged
        Try
            If gvAssgProp.FocusedColumn Is gvAssgProp.Columns("Default Value") Then
                If blnhandle = True AndAlso gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")) = "Date" Then

                    ' blnhandle is set by CustomRowCellEdit when a date editor is handed out, and
                    ' the edited row itself is trimmed. The date value can carry a time after a
                    ' space, and only the part before the first space is kept.
                    If Not IsDBNull(gvAssgProp.GetRowCellValue(e.RowHandle, "Default Value")) Then

                        Dim strDatevalue As String
                        strDatevalue = gvAssgProp.GetRowCellValue(e.RowHandle, "Default Value")
                        If Not strDatevalue = Nothing Then
                            Dim strArray(2) As String
                            strArray = strDatevalue.Split(" ")
                            ' Cleared before SetRowCellValue because setting the cell raises
                            ' CellValueChanged again, and the nested call must not trim a second
                            ' time.
                            blnhandle = False
                            gvAssgProp.SetRowCellValue(e.RowHandle, "Default Value", strArray(0))
                        End If
                        blnhandle = False
                    End If
                    blnhandle = False
                End If
            End If
            gdAssgProp.Refresh()

            ' Runs after every cell change, not only changes to Default Value.
            If CheckPropertyValue(gvAssgProp.GetRowCellValue(e.RowHandle, "Default Value").ToString()) Then
                gvAssgProp.SetRowCellValue(e.RowHandle, "Default Value", "")
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A11"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the Default Value editor from the row's Data Type. Date gets a date editor with the
    ''' short-date mask, Numeric gets an integer spin editor, and Static gets a list of that
    ''' property's PROPERTYVALUE rows. Any other type keeps the column's own editor.
    ''' </summary>
    Private Sub gvAssgProp_CustomRowCellEdit(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvAssgProp.CustomRowCellEdit
        Try
            If e.Column.FieldName = "Default Value" Then
                If gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")) = "Date" Then
                    rpiDate = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
                    intRowhndl = e.RowHandle
                    blnhandle = True
                    rpiDate.Mask.EditMask = "d"
                    e.RepositoryItem = rpiDate
                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")) = "Numeric" Then
                    rpiSpnNum = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
                    e.RepositoryItem = rpiSpnNum
                    rpiSpnNum.IsFloatValue = False
                ElseIf gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")) = "Static" Then
                    rpiCombo1 = New RepositoryItemComboBox
                    rpiCombo1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
                    rpiCombo1.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                    Dim rdr As FbDataReader
                    ' Columns(0) is PropertyID, and & "" turns Nothing into an empty string before
                    ' the quotes are doubled. The list is queried again each time the event fires
                    ' for a Static row.
                    rdr = objDB.cmdExecuteReader("Select PROPERTYVALUE from PROPERTYVALUE where PROPERTYID ='" & Replace(gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns(0)) & "", "'", "''") & "'")
                    While rdr.Read
                        rpiCombo1.Items.Add(rdr("PROPERTYVALUE"))
                    End While
                    ' The empty item lets the user clear the default. With the text editor hidden,
                    ' only the listed values can be chosen.
                    rpiCombo1.Items.Add("")
                    e.RepositoryItem = rpiCombo1
                    rdr.Close()
                    objDB.fbCmd.Dispose()
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the multi-select that cmdUp and cmdDown switch off.
    ''' </summary>
    Private Sub gvAssgProp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvAssgProp.GotFocus
        gvAssgProp.OptionsSelection.MultiSelect = True
    End Sub
    ''' <summary>
    ''' The add buttons follow the available row count, and the remove, up and down buttons follow
    ''' the assigned row count. It runs after each move between the grids.
    ''' </summary>
    Private Sub EnableDisableBtn()
        Try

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
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub chkreqfield_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkreqfield.CheckedChanged
        Try

            ' The handler flips the focused row's flag itself: "1" becomes "0", and any other
            ' value becomes "1".
            If gvAssgProp.GetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("Required Field")) = "1" Then
                gvAssgProp.SetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("Required Field"), "0")
            Else
                gvAssgProp.SetRowCellValue(gvAssgProp.FocusedRowHandle, gvAssgProp.Columns("Required Field"), "1")
            End If
            dtProp.AcceptChanges()
            gvAssgProp.RefreshData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Re-parses a date row's stored default text as a Date and shows it as a short date. Blank
    ''' text and non-date rows keep their normal display.
    ''' </summary>
    Private Sub gvAssgProp_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvAssgProp.CustomColumnDisplayText
        Try
            If e.Column Is gvAssgProp.Columns("Default Value") Then
                Dim datDefault As Date
                datDefault = Nothing
                If gvAssgProp.GetRowCellValue(e.RowHandle, gvAssgProp.Columns("Data Type")) = "Date" Then
                    If Not IsDBNull(gvAssgProp.GetRowCellValue(e.RowHandle, e.Column)) Then
                        If gvAssgProp.GetRowCellValue(e.RowHandle, e.Column).trim <> "" Then
                            datDefault = CType(gvAssgProp.GetRowCellValue(e.RowHandle, e.Column), Date)
                        Else
                            Exit Sub
                        End If
                        e.DisplayText = datDefault.ToShortDateString
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
