' Creates a new property or edits an existing one, together with the list of values attached to
' it. A property is either user-defined (flag "1", data type Text, Date or Numeric, values shown
' in lbxDynProp) or static (flag "0", data type "Static", values shown in lbxValue). The save mode
' passed to the constructor picks the path. In edit mode, Load reads the PROPERTIES row, then the
' PROPERTYVALUE rows into dsprop, and keeps a copy of the loaded values in arrold. Adding, editing
' and deleting values changes only dsprop.Tables(0). Save_Data validates the name and calls one of
' four write helpers; the edit helpers compare arrold with the current rows to decide which value
' rows to insert and which to delete.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors

Namespace DranoLia
Public Class frmAddProperties
    Inherits DevExpress.XtraEditors.XtraForm

#Region "-----------Public Variables"
    Dim strNewPropID As String
    ''' <summary>
    ''' Trimmed property name as it was loaded in edit mode. Save_Data checks the name for
    ''' uniqueness again only when the current text differs from this.
    ''' </summary>
    Dim strproptxt As String
    ''' <summary>
    ''' Pass only 0 or 1. Load treats any non-zero value as edit, while Save_Data takes the edit
    ''' path only for exactly 1.
    ''' </summary>
    Dim intSaveMode As Short '0-Add Properties '1-EditProperties
    ''' <summary>
    ''' Loop counter shared by cmdAdd_Click and the write helpers. Because it is a field, none of
    ''' these may run while another is inside its loop.
    ''' </summary>
    Dim intLoop As Integer
    ''' <summary>
    ''' Set to True when the loaded property is user-defined.
    ''' </summary>
    Dim blnflgstat As Boolean
    ''' <summary>
    ''' In edit mode this is the ID of the property being edited. In create mode Save_Data replaces
    ''' it with GetMaxNo's result just before the add helper writes it. AddValueRow copies whatever
    ''' value it holds at that moment into each new row.
    ''' </summary>
    Dim strPropID As String
    ''' <summary>
    ''' Incremented on each change of the property kind in edit mode.
    ''' </summary>
    Dim iTypeChanged As Integer

    ''' <summary>
    ''' Value lists for the save diff. arrold holds the values as loaded, arrnew the values at save
    ''' time, arradd the values in arrnew but not arrold, and arrrmv the values in arrold but not
    ''' arrnew. All four are created only in edit mode, so edituserdata and editstaticdata must only
    ''' run in edit mode.
    ''' </summary>
    Dim arrold As ArrayList
    Dim arrnew As ArrayList
    Dim arradd As ArrayList
    Dim arrrmv As ArrayList
    ''' <summary>
    ''' PID for the next inserted PROPERTYVALUE row, taken from Max_ID just before each insert.
    ''' </summary>
    Dim intPropValueID As Integer
    ''' <summary>
    ''' Either "UserDefined" or "Static", as loaded. Save_Data compares it with the radio group to
    ''' detect a change of kind, because that change also needs the flag columns rewritten.
    ''' </summary>
    Dim strDataType As String
    ''' <summary>
    ''' Tables(0) is the working list of values, bound to whichever list box is active. Code reads
    ''' the columns by position: 0 is PID, 1 is PROPERTYID, 2 is PROPERTYVALUE and 3 is
    ''' PROPERTYFLAG. In edit mode the table comes from "select *", so column 2 must be
    ''' PROPERTYVALUE. In create mode there is no table until rdgProp_SelectedIndexChanged builds
    ''' one.
    ''' </summary>
    Dim dsprop As New DataSet

#End Region

    ''' <summary>
    ''' Leaves intSaveMode at 0 (create) and strPropID as Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' intSaveMode 0 creates a property, and 1 edits the property whose ID is strPropID. Both
    ''' fields are set before InitializeComponent runs.
    ''' </summary>
    Public Sub New(ByVal intSaveMode As Short, Optional ByVal strPropID As String = "PR0000")
        MyBase.new()
        Me.intSaveMode = intSaveMode
        Me.strPropID = strPropID
        InitializeComponent()
    End Sub

#Region "------------Form Load"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : frmAddProperties_Load                    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This on form load event loads Add property form                           
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmAddProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            txtProperty.Properties.MaxLength = 250
            txtDesc.Properties.MaxLength = 450
            ' Create mode starts as user-defined. The static panel and the value-list buttons stay
            ' disabled until the radio group or a selection enables them.
            If intSaveMode = 0 Then
                Me.Text = strDVTitle & " - Create Properties"
                rdgProp.SelectedIndex = 0
                pnlStatic.Enabled = False
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
                lbldynProp.Enabled = False
                lbxDynProp.Enabled = False
                cmdDynDel.Enabled = False
                cmdDynDelAll.Enabled = False
            Else
                Me.Text = strDVTitle & " - Edit Properties"
                ' These collections are created only here, so they exist only in edit mode.
                arrold = New ArrayList
                arrnew = New ArrayList
                arradd = New ArrayList
                arrrmv = New ArrayList
                ' Must run before LoadPropertyValues_Data, because that method reads the
                ' rdgProp.SelectedIndex set here to choose which list box to bind.
                Call LoadProperty_Data()
                Call LoadPropertyValues_Data()
                ' Captured after loading, so Save_Data can tell whether the user renamed the
                ' property.
                strproptxt = Trim(txtProperty.Text)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "--------------LoadProperty_Data"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : LoadProperty_Data                    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This function populates Data from properties
    '                     table into add property form                         
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub LoadProperty_Data()
        Try
            Dim objReader As FbDataReader
            ' Reads the property's row. If no row matches, the controls keep their designer
            ' defaults.
            objReader = objDB.cmdExecuteReader("select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE,PROPERTYFLAG from PROPERTIES WHERE PROPERTYID ='" & strPropID & "'")

            While objReader.Read
                txtProperty.Text = CStr(objReader.Item("PROPERTYNAME"))
                If objReader.Item("PROPERTYDESC") IsNot DBNull.Value Then
                    txtDesc.Text = objReader.Item("PROPERTYDESC")
                Else
                    txtDesc.Text = ""
                End If

                ' Flag "1" means user-defined; any other flag value is handled as static.
                If objReader.Item("PROPERTYFLAG") = "1" Then
                    rdgProp.SelectedIndex = 0
                    strDataType = "UserDefined"
                    pnlData.Enabled = True
                    pnlStatic.Enabled = False

                    ' "Text" enables the value list and its delete buttons. "Date" is shown as
                    ' Date. Any other stored type, for example "Integer", is shown as Numeric with
                    ' the value list disabled.
                    Select Case objReader.Item("DATATYPE")
                        Case "Text"
                            cmbData.Text = "Text"
                            lbxDynProp.Enabled = True
                            cmdDynDelAll.Enabled = True
                            cmdDynDel.Enabled = True
                        Case "Date"
                            cmbData.Text = "Date"
                            lbxDynProp.Enabled = False
                            cmdDynDelAll.Enabled = False
                            cmdDynDel.Enabled = False
                        Case Else
                            cmbData.Text = "Numeric"
                            lbxDynProp.Enabled = False
                            cmdDynDelAll.Enabled = False
                            cmdDynDel.Enabled = False
                    End Select
                    ' The data type cannot be changed once the property exists.
                    cmbData.Enabled = False
                    lbxValue.BackColor = txtValue.BackColor
                    blnflgstat = True
                Else
                    ' The combo is reduced to the single item "Text". A static property then shows
                    ' "Text", which rdgProp_SelectedIndexChanged and Save_Data rely on when the
                    ' kind is switched.
                    strDataType = "Static"
                    cmbData.Properties.Items.Clear()
                    cmbData.Properties.Items.Add("Text")
                    cmbData.SelectedIndex = 0
                    rdgProp.SelectedIndex = 1
                    txtProperty.Text = CStr(objReader.Item("PROPERTYNAME"))
                    If objReader.Item("PROPERTYDESC") IsNot DBNull.Value Then
                        txtDesc.Text = objReader.Item("PROPERTYDESC")
                    Else
                        txtDesc.Text = ""
                    End If
                    ' Stops after the first static row.
                    Exit While
                End If
            End While
            ' Closes the reader and disposes the shared command before the next query runs.
            objReader.Close()
            objDB.fbCmd.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "-----LoadPropertyValues_Data"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : LoadPropertyValues_Data                    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This function loads data from properties values
    '                     table into add property values form
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub LoadPropertyValues_Data()
        Dim i As Integer = 0
        Try
            ' Loads every value row of the property into the working table, whichever kind it is.
            dsprop = objDB.cmdDataset("Select * from propertyvalue where propertyid='" & strPropID & "'")
            If rdgProp.SelectedIndex = 0 Then
                lbxDynProp.DataSource = dsprop.Tables(0)
                lbxDynProp.DisplayMember = "PROPERTYVALUE"
                lbxDynProp.ValueMember = "PID"
                lbxDynProp.SortOrder = SortOrder.Ascending
                ' With no values, arrold stays empty, so the save diff will only insert.
                If lbxDynProp.ItemCount = 0 Then
                    cmdDynDel.Enabled = False
                    cmdDynDelAll.Enabled = False
                    Exit Sub
                Else
                    ' Copies the values in table order into arrold as the baseline for the save
                    ' diff. ItemCount equals the row count because the list box is bound to this
                    ' table.
                    While i < lbxDynProp.ItemCount
                        arrold.Add(Trim(dsprop.Tables(0).Rows(i).Item("PROPERTYVALUE").ToString))
                        i = i + 1
                    End While
                    cmdDynDel.Enabled = True
                    cmdDynDelAll.Enabled = True
                End If
            Else
                lbxValue.DataSource = dsprop.Tables(0)
                lbxValue.DisplayMember = "PROPERTYVALUE"
                lbxValue.ValueMember = "PID"
                lbxValue.SortOrder = SortOrder.Ascending

                While i < lbxValue.ItemCount
                    arrold.Add(dsprop.Tables(0).Rows(i).Item("PROPERTYVALUE").ToString)
                    i = i + 1
                End While
                ' Kept disabled until the user selects a value; lbxValue_Click and
                ' lbxValue_GotFocus enable them.
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "-------------Cancel Click"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : cmdCancel_Click                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This button closes current form upon command
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
#End Region

#Region "----------------Add Click"
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Procedure Name    : cmdAdd_Click                   
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Description       : This button adds the value into the list box 
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If cmdAdd.Text = "&Add" Then
                If Trim(txtValue.Text) = "" Then
                    XtraMessageBox.Show(Message("A6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue.Focus()
                    Exit Sub
                End If

                ' The duplicate check ignores case. Entering "red" when "Red" is already in the
                ' list is rejected, and the text box is cleared.
                For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                    If Trim(txtValue.Text.ToUpper) = dsprop.Tables(0).Rows(intLoop).Item(2).ToString.ToUpper Then
                        XtraMessageBox.Show("Value " & Message("A7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue.Text = ""
                        txtValue.Focus()
                        Exit Sub
                    End If
                Next
                AddValueRow()
                ' After AddValueRow the table always has at least one row, so the new value is
                ' selected and Edit/Delete are enabled.
                If dsprop.Tables(0).Rows.Count > 0 Then
                    lbxValue.SelectedItem = txtValue.Text
                    cmdEdit.Enabled = True
                    cmdDelete.Enabled = True
                Else
                    cmdEdit.Enabled = False
                    cmdDelete.Enabled = False
                End If
                txtValue.Text = ""
                lbxValue.Refresh()
            Else
                ' Update branch: writes the trimmed text into column 2 of the selected row. No
                ' duplicate check is made here.
                If txtValue.Text.Trim = "" Then
                    XtraMessageBox.Show(Message("A6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue.Focus()
                    Exit Sub
                End If
                lbxValue.Enabled = True
                CType(lbxValue.SelectedItem, DataRowView).Row.Item(2) = Trim(txtValue.Text)
                txtValue.Text = ""
                cmdAdd.Text = "&Add"
                cmdEdit.Text = "&Edit"
                ' Focus returns whether the list actually received focus; Edit and Delete are
                ' enabled only if it did.
                If lbxValue.Focus = False Then
                    cmdEdit.Enabled = False
                    cmdDelete.Enabled = False
                Else
                    cmdEdit.Enabled = True
                    cmdDelete.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ' Adds txtValue's text to the working table that lbxValue is bound to.
    Private Sub AddValueRow()
        Dim ro As DataRow
        ro = dsprop.Tables(0).NewRow
        ' The PID column gets -99999. The save helpers never read this column, because each insert
        ' takes its PID from Max_ID.
        ro.Item(0) = -99999
        ro.Item(1) = strPropID
        ro.Item(2) = Trim(txtValue.Text)
        ' New rows start with flag "0". The save helpers write their own flag value instead of
        ' reading this column.
        ro.Item(3) = "0"
        dsprop.Tables(0).Rows.Add(ro)
        ' Commits the new row so the table holds no pending changes. The save logic compares value
        ' lists, not row states.
        dsprop.Tables(0).AcceptChanges()
    End Sub
#End Region

#Region "--------------Edit Click"
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Try
            ' Does nothing unless a value is selected.
            If Not lbxValue.SelectedIndex = -1 Then
                ' Starts an edit: copies the selected value into the text box, turns Add into
                ' Update and locks the list so the selection cannot change while editing.
                If cmdEdit.Text = "&Edit" Then
                    txtValue.Text = lbxValue.Text
                    txtValue.Focus()
                    cmdAdd.Text = "&Update"
                    cmdEdit.Enabled = False
                    cmdDelete.Enabled = False
                    lbxValue.Enabled = False
                    ' A selection exists at this point, so the count is never 0 here and the
                    ' button always becomes "&Cancel".
                    If lbxValue.ItemCount = 0 Then
                        cmdDelete.Enabled = False
                        cmdEdit.Enabled = False
                    Else
                        cmdEdit.Enabled = True
                        cmdDelete.Enabled = False
                        cmdEdit.Text = "&Cancel"
                    End If
                Else
                    ' Cancel branch: drops the edit and restores the Add/Edit state.
                    cmdEdit.Text = "&Edit"
                    cmdAdd.Text = "&Add"
                    txtValue.Text = ""
                    cmdDelete.Enabled = True
                    lbxValue.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "------------------Delete Click"
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            If Not lbxValue.SelectedIndex = -1 Then
                Dim selecteditem As Integer = lbxValue.SelectedIndex
                ' Removes the row only from the in-memory table, and the bound list updates. The
                ' database row is deleted at save time, when the diff finds the value missing from
                ' arrnew.
                dsprop.Tables(0).Rows.Remove(CType(lbxValue.SelectedItem, DataRowView).Row)
                If lbxValue.ItemCount = 0 Then
                    cmdDelete.Enabled = False
                    cmdEdit.Enabled = False
                Else
                    cmdEdit.Enabled = True
                    cmdDelete.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lbxValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxValue.Click
        Try
            ' Enables Edit and Delete only when the list has items.
            If lbxValue.ItemCount > 0 Then
                cmdEdit.Enabled = True
                cmdDelete.Enabled = True
            Else
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub lbxValue_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxValue.GotFocus
        Try
            ' Unlike lbxValue_Click, this handler only enables the buttons and never disables
            ' them.
            If lbxValue.ItemCount > 0 Then
                cmdEdit.Enabled = True
                cmdDelete.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "-------------Save Click"

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save_Data()
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : Save_Data                    
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This procedure saves the property into the 
    '                     database and into the propertyvalue table
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub Save_Data()
        Try
            ' A property name is required before anything else is checked.
            If txtProperty.Text.Trim = "" Then
                XtraMessageBox.Show(Message("A8"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtProperty.Focus()
                Exit Sub
            Else
                ' Index 0 is user-defined; index 1 is static.
                If rdgProp.SelectedIndex = 0 Then
                    If intSaveMode = 1 Then
                        ' The kind is unchanged. The name is checked again only if it changed, and
                        ' ValidateName excludes this property's own row.
                        If strDataType = "UserDefined" Then
                            If Trim(txtProperty.Text) <> strproptxt Then
                                If ValidateName(strPropID) Then Exit Sub
                            End If
                            Call edituserdata()
                        Else
                            If Trim(txtProperty.Text) <> strproptxt Then
                                If ValidateName(strPropID) Then Exit Sub
                            End If
                            objDB.cmdExecuteNonQuery("update properties set propertyflag='1', datatype='Text' where propertyid ='" & strPropID & "'", Nothing, Nothing)
                            Call edituserdata()
                            objDB.cmdExecuteNonQuery("update propertyvalue set  propertyflag='1' where propertyid='" & strPropID & "'", Nothing, Nothing)
                        End If

                    Else
                        ' Create: the name must not match any existing property. The new ID is set
                        ' before adduserdata reads strPropID. adduserdata writes only the property
                        ' row, so no value rows are inserted on this path.
                        If ValidateName() Then Exit Sub
                        strPropID = GetMaxNo("PROPERTYID", "PROPERTIES", "PR", 6)
                        Call adduserdata()
                    End If
                Else
                    If intSaveMode = 1 Then
                        If strDataType = "Static" Then
                            ' A static property must have at least one value.
                            If lbxValue.ItemCount = 0 Then
                                XtraMessageBox.Show(Message("A152"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                            If Trim(txtProperty.Text) <> strproptxt Then
                                If ValidateName(strPropID) Then Exit Sub
                            End If
                            Call editstaticdata()
                        Else
                            If lbxValue.ItemCount = 0 Then
                                XtraMessageBox.Show(Message("A152"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                            If Trim(txtProperty.Text) <> strproptxt Then
                                If ValidateName(strPropID) Then Exit Sub
                            End If
                            ' User-defined to static: PROPERTIES gets flag "0" and type "Static",
                            ' then the value rows that remain get flag "0".
                            objDB.cmdExecuteNonQuery("update properties set propertyflag='0', datatype='Static' where propertyid ='" & strPropID & "'", Nothing, Nothing)
                            Call editstaticdata()
                            objDB.cmdExecuteNonQuery("update propertyvalue set  propertyflag='0' where propertyid='" & strPropID & "'", Nothing, Nothing)
                        End If

                    Else
                        If lbxValue.ItemCount = 0 Then
                            XtraMessageBox.Show(Message("A152"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        ' Create static: the name is checked first, and the ID is assigned only
                        ' after the checks pass.
                        If ValidateName() Then
                            txtProperty.Focus()
                            Exit Sub
                        End If
                        strPropID = GetMaxNo("PROPERTYID", "PROPERTIES", "PR", 6)
                        Call addstaticdata()
                    End If
                End If
                ' This line is reached only if every validation passed. The write helpers log
                ' their own errors and pass them on, so a failed write skips it.
                Me.Close()
            End If
        Catch ex As Exception
            ' Exceptions rethrown by the write helpers are logged again here, and the form stays
            ' open.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


#Region "--------------- Add / Edit Database functions"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : addstaticdata                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This procedure adds static data to the db
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function addstaticdata()
        ' Calls the NEWPROPERTY procedure with two lists, parameter names and values, matched by
        ' position. It then inserts each row of the working table as a PROPERTYVALUE row with flag
        ' '0'.
        Dim PropertyFields As ArrayList
        Dim PropertyValues As ArrayList
        Try
            PropertyFields = New ArrayList
            PropertyFields.Add("PID")
            PropertyFields.Add("PNAME")
            PropertyFields.Add("PDESC")
            PropertyFields.Add("DTYPE")
            PropertyFields.Add("PFLG")

            PropertyValues = New ArrayList
            PropertyValues.Add(strPropID)
            PropertyValues.Add(Trim(txtProperty.Text))
            PropertyValues.Add(Trim(txtDesc.Text))
            PropertyValues.Add("Static")
            PropertyValues.Add("0")
            objDB.storeProcedureNonQuery("NEWPROPERTY", PropertyFields, PropertyValues)

            For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                intPropValueID = Max_ID("PID", "PROPERTYVALUE")
                ' Each row gets its own PID from Max_ID. Single quotes in the value are doubled,
                ' so O'Neil is sent as 'O''Neil'.
                objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE (PID,PROPERTYID,PROPERTYVALUE,PROPERTYFLAG) VALUES (" & intPropValueID & ",'" & strPropID & "','" & Replace(Trim(dsprop.Tables(0).Rows(intLoop).Item(2).ToString), "'", "''") & "','0')", Nothing, Nothing)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            ' Rethrows so that Save_Data skips Me.Close.
            Throw
        Finally
            PropertyValues = Nothing
            PropertyFields = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Updates the property row through UPDATEPROPERTY without a flag parameter, then makes the
    ''' stored value rows match the working table.
    ''' </summary>
    Private Function editstaticdata()
        Dim PropertyFields As ArrayList
        Dim PropertyValues As ArrayList
        Try
            PropertyFields = New ArrayList
            PropertyFields.Add("PID")
            PropertyFields.Add("PNAME")
            PropertyFields.Add("PDESC")
            PropertyFields.Add("DTYPE")

            PropertyValues = New ArrayList
            PropertyValues.Add(strPropID)
            PropertyValues.Add(Trim(txtProperty.Text))
            PropertyValues.Add(Trim(txtDesc.Text))
            PropertyValues.Add("Static")

            objDB.storeProcedureNonQuery("UPDATEPROPERTY", PropertyFields, PropertyValues)

            arrnew.Clear()
            arradd.Clear()
            arrrmv.Clear()
            ' arrnew holds the trimmed values as they are at save time.
            For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                arrnew.Add(Trim(dsprop.Tables(0).Rows(intLoop).Item(2).ToString))
            Next
            ' Both lists are sorted because BinarySearch needs sorted input; a negative result
            ' means the value is not found. Example: old {Blue, Red} and new {Green, Red} gives
            ' arradd {Green} and arrrmv {Blue}.
            arrold.Sort()
            arrnew.Sort()
            ' The comparison is case-sensitive, so changing "red" to "Red" counts as one insert
            ' plus one delete.
            For intLoop = 0 To arrnew.Count - 1
                If arrold.BinarySearch(arrnew.Item(intLoop)) < 0 Then
                    arradd.Add(arrnew.Item(intLoop))
                End If
            Next

            For intLoop = 0 To arrold.Count - 1
                If arrnew.BinarySearch(arrold.Item(intLoop)) < 0 Then
                    arrrmv.Add(arrold.Item(intLoop))
                End If
            Next

            For intLoop = 0 To arradd.Count - 1
                intPropValueID = Max_ID("PID", "PROPERTYVALUE")
                ' Each added value gets a new PID and flag '0'.
                objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE (PID,PROPERTYID,PROPERTYVALUE,PROPERTYFLAG) VALUES(" & intPropValueID & ",'" & strPropID & "','" & Replace(Trim(arradd.Item(intLoop).ToString), "'", "''") & "','0')", Nothing, Nothing)
            Next

            For intLoop = 0 To arrrmv.Count - 1
                ' Deletes by value text, so every row of this property with that value is removed.
                objDB.cmdExecuteNonQuery("delete from propertyvalue where propertyid= '" & strPropID & "' and propertyvalue='" & Replace(Trim(arrrmv.Item(intLoop).ToString), "'", "''") & "'", Nothing, Nothing)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Throw
        Finally
            PropertyValues = Nothing
            PropertyFields = Nothing
        End Try
    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : adduserdata                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This procedure adds user data into the db
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function adduserdata()
        ' Writes only the property row, with the data type taken from the combo and flag "1".
        Dim PropertyFields As ArrayList
        Dim PropertyValues As ArrayList
        Try
            PropertyFields = New ArrayList
            PropertyFields.Add("PID")
            PropertyFields.Add("PNAME")
            PropertyFields.Add("PDESC")
            PropertyFields.Add("DTYPE")
            PropertyFields.Add("PFLG")

            PropertyValues = New ArrayList
            PropertyValues.Add(strPropID)
            PropertyValues.Add(Trim(txtProperty.Text))
            PropertyValues.Add(Trim(txtDesc.Text))
            PropertyValues.Add(cmbData.Text.Trim)
            PropertyValues.Add("1")
            objDB.storeProcedureNonQuery("NEWPROPERTY", PropertyFields, PropertyValues)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Throw
        Finally
            PropertyValues = Nothing
            PropertyFields = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Same diff as editstaticdata, except that the data type comes from the combo and new value
    ''' rows get flag '1'. Removals run before inserts here; the order has no effect because a value
    ''' never appears in both lists.
    ''' </summary>
    Private Function edituserdata()
        Dim PropertyFields As ArrayList
        Dim PropertyValues As ArrayList
        Try
            PropertyFields = New ArrayList
            PropertyFields.Add("PID")
            PropertyFields.Add("PNAME")
            PropertyFields.Add("PDESC")
            PropertyFields.Add("DTYPE")

            PropertyValues = New ArrayList
            PropertyValues.Add(strPropID)
            PropertyValues.Add(Trim(txtProperty.Text))
            PropertyValues.Add(Trim(txtDesc.Text))
            PropertyValues.Add(cmbData.Text.Trim)

            objDB.storeProcedureNonQuery("UPDATEPROPERTY", PropertyFields, PropertyValues)

            arrnew.Clear()
            arradd.Clear()
            arrrmv.Clear()
            For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                arrnew.Add(Trim(dsprop.Tables(0).Rows(intLoop).Item(2).ToString))
            Next

            arrold.Sort()
            arrnew.Sort()
            For intLoop = 0 To arrnew.Count - 1
                If arrold.BinarySearch(arrnew.Item(intLoop)) < 0 Then
                    arradd.Add(arrnew.Item(intLoop))
                End If
            Next

            For intLoop = 0 To arrold.Count - 1
                If arrnew.BinarySearch(arrold.Item(intLoop)) < 0 Then
                    arrrmv.Add(arrold.Item(intLoop))
                End If
            Next

            For intLoop = 0 To arrrmv.Count - 1
                objDB.cmdExecuteNonQuery("delete from propertyvalue where propertyid= '" & strPropID & "' and propertyvalue='" & Replace(Trim(arrrmv.Item(intLoop).ToString), "'", "''") & "'", Nothing, Nothing)
            Next
            For intLoop = 0 To arradd.Count - 1
                intPropValueID = Max_ID("PID", "PROPERTYVALUE")
                objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE (PID,PROPERTYID,PROPERTYVALUE,PROPERTYFLAG) VALUES(" & intPropValueID & ",'" & strPropID & "','" & Replace(Trim(arradd.Item(intLoop).ToString), "'", "''") & "','1')", Nothing, Nothing)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
            Throw
        Finally
            PropertyValues = Nothing
            PropertyFields = Nothing
        End Try
    End Function
#End Region

#Region "----------Validate Name"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : ValidateName                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This function validates the name for
    '                     uniqueness
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ValidateName(Optional ByVal strID As String = "") As Boolean
        ' Returns True when another property already uses the name. The comparison ignores case,
        ' because both sides are upper-cased. In edit mode the row with strID is excluded, so a
        ' property does not match itself. Any scalar result other than the string "-1" counts as a
        ' match. The function returns False when there is no match and also when the query throws,
        ' because it then falls off the end.
        Try
            Dim res As String
            If intSaveMode = 0 Then
                res = objDB.cmdExecuteScalar("select propertyname from PROPERTIES where Upper(propertyname)='" & Replace(UCase(Trim(txtProperty.Text)), "'", "''") & "'", False)
            Else
                res = objDB.cmdExecuteScalar("select propertyname from PROPERTIES where Upper(propertyname) ='" & Replace(UCase(Trim(txtProperty.Text)), "'", "''") & "' and propertyid <> '" & strID & "'", False)
            End If
            If res <> CStr(-1) Then
                XtraMessageBox.Show(Me, Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProperty.Focus()
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

#Region "-------------Name was here"

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : txtValue_KeyDown                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This procedure identifies the enter key
    '                     from within the txtvalue textbox
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub txtValue_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyDown
        Dim i As Integer
        Try
            ' Enter works like cmdAdd_Click, with the same empty and duplicate checks. The add
            ' branch does not select the new row or change the buttons.
            If e.KeyCode = Keys.Enter Then
                If cmdAdd.Text = "&Add" Then
                    If Trim(txtValue.Text) = "" Then
                        XtraMessageBox.Show(Message("A6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue.Focus()
                        Exit Sub
                    End If

                    For i = 0 To dsprop.Tables(0).Rows.Count - 1
                        If Trim(txtValue.Text.ToUpper) = dsprop.Tables(0).Rows(i).Item(2).ToString.ToUpper Then
                            XtraMessageBox.Show("Value " & Message("A7"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtValue.Text = ""
                            txtValue.Focus()
                            Exit Sub
                        End If
                    Next
                    AddValueRow()
                    txtValue.Text = ""
                Else
                    ' The list is unlocked before the empty check, and this check does not trim
                    ' the text.
                    lbxValue.Enabled = True
                    If txtValue.Text = "" Then
                        XtraMessageBox.Show(Message("A6"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue.Focus()
                        Exit Sub
                    End If
                    CType(lbxValue.SelectedItem, DataRowView).Row.Item(2) = Trim(txtValue.Text)
                    txtValue.Text = ""
                    cmdAdd.Text = "&Add"
                    If lbxValue.Focus = False Then
                        cmdEdit.Enabled = False
                    Else
                        cmdEdit.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "---------Delete All Here"
    Private Sub btnDynDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDynDel.Click
        Dim selecteditem As Integer
        Try
            ' Removes the selected value from the working table only; the save diff deletes it
            ' from the database.
            If Not lbxDynProp.SelectedIndex = -1 Then
                selecteditem = lbxDynProp.SelectedIndex
                dsprop.Tables(0).Rows.Remove(CType(lbxDynProp.SelectedItem, DataRowView).Row)
                If lbxDynProp.ItemCount = 0 Then
                    cmdDynDel.Enabled = False
                    cmdDynDelAll.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnDynDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDynDelAll.Click
        Try
            ' Clears every value row. On save in edit mode the diff then deletes all stored values
            ' of the property.
            dsprop.Tables(0).Rows.Clear()
            cmdDynDel.Enabled = False
            cmdDynDelAll.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : rdgProp_SelectedIndexChanged                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This procedure handles the radiogroup
    '                     selection in the add property form
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub rdgProp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgProp.SelectedIndexChanged
        Try
            Dim dt As DataTable
            Dim dc(4) As DataColumn

            ' User-defined chosen. Edit mode moves the table binding to lbxDynProp, but only when
            ' lbxValue holds items.
            If Me.rdgProp.SelectedIndex = 0 Then
                pnlData.Enabled = True
                pnlStatic.Enabled = False
                If intSaveMode = 1 Then
                    iTypeChanged = iTypeChanged + 1
                    If lbxValue.ItemCount > 0 Then
                        lbxDynProp.DataSource = dsprop.Tables(0)
                        lbxDynProp.DisplayMember = "PROPERTYVALUE"
                        lbxDynProp.ValueMember = "PID"
                        lbxValue.DataSource = Nothing
                    End If
                Else
                    ' Create mode: only Text keeps the value list. Any other type empties the
                    ' table, because Date and Numeric properties hold no values here.
                    If cmbData.Text = "Text" Then
                        lbxDynProp.DataSource = dsprop.Tables(0)
                        lbxDynProp.DisplayMember = "PROPERTYVALUE"
                        lbxDynProp.ValueMember = "PID"
                        lbxValue.DataSource = Nothing
                    Else
                        dsprop.Tables(0).Clear()
                    End If
                End If
            Else
                If intSaveMode = 1 Then
                    ' Edit mode allows a switch to static only from Text. Resetting the index
                    ' re-fires this handler through the user-defined branch, which also increments
                    ' iTypeChanged.
                    If cmbData.Text <> "Text" Then
                        XtraMessageBox.Show("Change to Static type is allowed only for text properties", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        rdgProp.SelectedIndex = 0
                        Exit Sub
                    Else
                        iTypeChanged = iTypeChanged + 1
                        If dsprop.Tables.Count > 0 Then
                            lbxValue.DataSource = dsprop.Tables(0)
                            lbxValue.DisplayMember = "PROPERTYVALUE"
                            lbxValue.ValueMember = "PID"
                            lbxDynProp.DataSource = Nothing
                        End If
                    End If
                Else
                    ' Create mode may not have a table yet. Its columns are built in the order
                    ' that AddValueRow and the save helpers index by position.
                    If dsprop.Tables.Count = 0 Then
                        dt = New DataTable
                        dc(0) = New DataColumn("PID", System.Type.GetType("System.Int32"))
                        dc(1) = New DataColumn("PROPERTYID", System.Type.GetType("System.String"))
                        dc(2) = New DataColumn("PROPERTYVALUE", System.Type.GetType("System.String"))
                        dc(3) = New DataColumn("PROPERTYFLAG", System.Type.GetType("System.String"))
                        dt.Columns.AddRange(dc)
                        dsprop.Tables.Add(dt)
                        lbxValue.DataSource = dsprop.Tables(0)
                        lbxValue.DisplayMember = "PROPERTYVALUE"
                        lbxValue.ValueMember = "PID"
                        lbxDynProp.DataSource = Nothing
                    Else
                        lbxValue.DataSource = dsprop.Tables(0)
                        lbxValue.DisplayMember = "PROPERTYVALUE"
                        lbxValue.ValueMember = "PID"
                        lbxDynProp.DataSource = Nothing
                    End If
                End If
                ' The static panel is enabled only after the list binding is set up.
                pnlData.Enabled = False
                pnlStatic.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Procedure Name    : cmbData_SelectedIndexChanged                   
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Description       : This procedure clears the property values
    '     if the data type is not text and is only numeric is selected
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmbData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbData.SelectedIndexChanged
        Try
            ' Any type other than Text empties the value list. Tables.Count is checked because in
            ' create mode the table may not exist yet.
            If cmbData.Text <> "Text" Then
                If dsprop.Tables.Count > 0 Then
                    dsprop.Tables(0).Clear()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
