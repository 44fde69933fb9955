' Creates or edits one property record in PROPERTIES, together with its list of values in
' PROPERTYVALUE. In edit mode the form first reads the header row and then reads the values into
' the form-level DataSet dsprop. Its single table is bound either to the static value list or to
' the dynamic value list, depending on the option group. Adding, editing and deleting values only
' change that in-memory table. Save_Data_New then sends the header and the values to the
' NEWPROPERTY or UPDATEPROPERTY stored procedure. In edit mode the values go as two joined
' strings, one of added values and one of removed values, found by comparing the list loaded at
' open with the list at save. The option group handler and the data-type combo handler rebind or
' clear the shared table, so the order in which controls are set during loading matters.
Imports DevExpress.XtraGrid
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports DevExpress.XtraTreeList
Imports GalbeRio

Namespace ZenvaVan
Public Class frmAddProperties

    Inherits DevExpress.XtraEditors.XtraForm

#Region "#DECLARATIONS"
    Private strNewPropID As String
    Private strproptxt As String
    ''' <summary>
    ''' Zero opens the form to create a property; any other value opens it to edit the property in
    ''' strPropID, as the titles set in Load show.
    ''' </summary>
    Private intSaveMode As Short
    Private intLoop As Integer
    ''' <summary>
    ''' Holds "UserDefined" or "Static", set by LoadProperty_Data from the loaded PROPERTYFLAG.
    ''' </summary>
    Private blnflgstat As Boolean
    Private strPropID As String
    ''' <summary>
    ''' The four lists are created only in edit mode. arrold keeps the values as loaded, arrnew the
    ''' values at save time, and arradd and arrrmv the differences between the two.
    ''' </summary>
    Private arrold As ArrayList
    Private arrnew As ArrayList
    Private arradd As ArrayList
    Private arrrmv As ArrayList
    Private intPropValueID As Integer
    Private strDataType As String
    ''' <summary>
    ''' The one value table shared by lbxValue and lbxDynProp. Switching the option group moves this
    ''' table from one list box to the other, so values typed into either list carry over.
    ''' </summary>
    Dim dsprop As New DataSet
    ''' <summary>
    ''' The data type text as it stood after loading. In edit mode it decides which confirmation is
    ''' asked when the type changes, and whether a switch to Static is allowed.
    ''' </summary>
    Dim strcmbdatatxt As String
#End Region

#Region "#EVENTS-Control-Windows-Form"
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' The mode and id are stored before InitializeComponent, so both are set by the time Load runs
    ''' and chooses between the create and edit layouts.
    ''' </summary>
    Public Sub New(ByVal intSaveMode As Short, Optional ByVal strPropID As String = "PR0000")
        MyBase.New()
        'This call is required by the Windows Form Designer.
        Me.intSaveMode = intSaveMode
        Me.strPropID = strPropID
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region "#EVENTS-Form"
    Private Sub frmAddProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            ' These limits are enforced on input, so the name and description sent to the stored
            ' procedures are never longer than 250 and 450 characters.
            Me.txtProperty.Properties.MaxLength = 250
            Me.txtDesc.Properties.MaxLength = 450
            ' A new property has no values yet, so the static panel, the edit and delete buttons
            ' and the dynamic value list all start disabled.
            If intSaveMode = 0 Then
                Me.Text = strDVTitleClient & " - " & "Create Indexes"
                rdgprop.SelectedIndex = 0
                pnlStatic.Enabled = False
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
                lbldynProp.Enabled = False
                lbxDynProp.Enabled = False
                cmdDynDel.Enabled = False
                cmdDynDelAll.Enabled = False
            Else
                Me.Text = strDVTitleClient & " - " & "Edit Indexes"
                ' The lists must exist before LoadPropertyValues_Data, because that method appends
                ' the loaded values to arrold.
                arrold = New ArrayList
                arrnew = New ArrayList
                arradd = New ArrayList
                arrrmv = New ArrayList
                ' LoadProperty_Data sets the option group and the type combo, and
                ' LoadPropertyValues_Data reads those settings to decide which list box to fill,
                ' so this order is required.
                LoadProperty_Data()
                LoadPropertyValues_Data()
                strproptxt = Trim(txtProperty.Text)
                ' Clears any selection made by binding, so Edit and Delete stay disabled until the
                ' user picks a value.
                If strDataType = "Static" Then
                    lbxValue.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub
#End Region

#Region "#METHODS"
    Private Sub LoadProperty_Data()
        ' This local DataSet hides the form-level dsprop, so the header query never replaces the
        ' shared value table.
        Dim dsprop As New DataSet
        Try
            ' Single quotes in the id are doubled so they stay inside the SQL string literal.
            dsprop = objDB.cmdDataset("select PROPERTYID,PROPERTYNAME,PROPERTYDESC,DATATYPE,PROPERTYFLAG from PROPERTIES WHERE PROPERTYID ='" & Replace(strPropID, "'", "''") & "'")
            If dsprop.Tables(0).Rows.Count > 0 Then
                txtProperty.Text = (dsprop.Tables(0).Rows(0)("PROPERTYNAME"))
                If Not dsprop.Tables(0).Rows(0)("PROPERTYDESC") Is System.DBNull.Value Then
                    txtDesc.Text = (dsprop.Tables(0).Rows(0)("PROPERTYDESC"))
                Else
                    txtDesc.Text = ""
                End If

                ' A flag of "1" marks a user-defined property; any other flag is handled as a
                ' static property with a fixed value list.
                If dsprop.Tables(0).Rows(0)("PROPERTYFLAG") = "1" Then
                    rdgprop.SelectedIndex = 0
                    strDataType = "UserDefined"
                    pnlData.Enabled = True
                    pnlStatic.Enabled = False
                    ' For Text the value list is kept and the combo is locked. For Date or Numeric
                    ' the combo offers only Text and the loaded type, so the user can move between
                    ' those two.
                    If (dsprop.Tables(0).Rows(0)("DATATYPE").ToString.ToUpper = "TEXT") Then
                        cmbData.Text = "Text"
                        lbxDynProp.Enabled = True
                        cmdDynDelAll.Enabled = True
                        cmdDynDel.Enabled = True
                        cmbData.Enabled = False
                        lbxValue.BackColor = txtValue.BackColor
                    ElseIf (dsprop.Tables(0).Rows(0)("DATATYPE").ToString.ToUpper = "DATE") Then
                        lbxDynProp.Enabled = False
                        cmdDynDelAll.Enabled = False
                        cmdDynDel.Enabled = False
                        cmbData.Enabled = True
                        cmbData.Properties.Items.Clear()
                        cmbData.Properties.Items.AddRange(New Object() {"Text", "Date"})
                        cmbData.Text = "Date"
                    Else
                        lbxDynProp.Enabled = False
                        cmdDynDelAll.Enabled = False
                        cmdDynDel.Enabled = False
                        cmbData.Enabled = True
                        cmbData.Properties.Items.Clear()
                        cmbData.Properties.Items.AddRange(New Object() {"Text", "Numeric"})
                        cmbData.Text = "Numeric"
                    End If
                    ' The type is stored only after cmbData.Text is set. While
                    ' cmbData_SelectedIndexChanged runs during that assignment, strcmbdatatxt is
                    ' still Nothing, which Visual Basic compares as equal to "", so no change
                    ' prompt appears on load.
                    strcmbdatatxt = cmbData.Text
                    blnflgstat = True
                Else
                    ' A static property can only hold text values, so the combo is reduced to the
                    ' single item Text.
                    strDataType = "Static"
                    cmbData.Properties.Items.Clear()
                    cmbData.Properties.Items.Add("Text")
                    cmbData.SelectedIndex = 0
                    ' strcmbdatatxt is set to "Text" before the option group moves to index 1. The
                    ' selection-change handler it fires in edit mode then passes its Text-only
                    ' check instead of showing A300 and switching back.
                    strcmbdatatxt = cmbData.Text
                    rdgprop.SelectedIndex = 1
                    txtProperty.Text = (dsprop.Tables(0).Rows(0)("PROPERTYNAME"))
                    If Not dsprop.Tables(0).Rows(0)("PROPERTYDESC") Is System.DBNull.Value Then
                        txtDesc.Text = (dsprop.Tables(0).Rows(0)("PROPERTYDESC"))
                    Else
                        txtDesc.Text = ""
                    End If
                End If
            End If
            dsprop.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills the shared table from PROPERTYVALUE and binds it to the list that matches the option
    ''' group. Each loaded value is copied into arrold as the baseline that saving compares against.
    ''' </summary>
    Private Sub LoadPropertyValues_Data()
        Dim intcount As Integer = 0
        Try
            ' Index 0 of the option group is the user-defined layout and index 1 is the static
            ' layout, matching LoadProperty_Data.
            If rdgprop.SelectedIndex = 0 Then
                ' Values are read only when the combo's first item is selected. For Date or
                ' Numeric, LoadProperty_Data put the type at index 1, so no values are read and
                ' dsprop keeps no table.
                If cmbData.SelectedIndex = 0 Then
                    dsprop = objDB.cmdDataset("Select * from propertyvalue where propertyid='" & Replace(strPropID, "'", "''") & "'")
                    lbxDynProp.DataSource = (dsprop.Tables(0))
                    lbxDynProp.DisplayMember = "PROPERTYVALUE"
                    lbxDynProp.ValueMember = "PID"
                    ' Keeping the list unsorted makes each list position equal its row position in
                    ' the table, which cmdAdd_Click relies on when it writes an edited value back
                    ' by SelectedIndex.
                    lbxDynProp.SortOrder = SortOrder.None
                    If lbxDynProp.ItemCount = 0 Then
                        cmdDynDel.Enabled = False
                        cmdDynDelAll.Enabled = False
                    Else
                        ' The list shows one item per table row, so ItemCount bounds the loop over
                        ' the rows. The values here are trimmed before being added to arrold.
                        While intcount < lbxDynProp.ItemCount
                            arrold.Add(Trim(dsprop.Tables(0).Rows(intcount)("PROPERTYVALUE").ToString))
                            intcount = intcount + 1
                        End While
                        cmdDynDel.Enabled = True
                        cmdDynDelAll.Enabled = True
                    End If
                End If
            Else
                ' The static branch loads values whatever the combo shows, because static
                ' properties are always text.
                dsprop = objDB.cmdDataset("Select * from propertyvalue where propertyid='" & Replace(strPropID, "'", "''") & "'")
                lbxValue.DataSource = (dsprop.Tables(0))
                lbxValue.DisplayMember = "PROPERTYVALUE"
                lbxValue.ValueMember = "PID"
                lbxValue.SortOrder = SortOrder.None
                While intcount < lbxValue.ItemCount
                    arrold.Add(dsprop.Tables(0).Rows(intcount)("PROPERTYVALUE").ToString)
                    intcount = intcount + 1
                End While
                ' Edit and Delete stay off until a value is clicked; see lbxValue_Click.
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
            Exit Sub
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button's caption holds the mode. "&amp;Add" appends a new value, and "&amp;Update" (set
    ''' by cmdEdit_Click) writes the text box back over the selected value.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            If cmdAdd.Text = "&Add" Then
                If Trim(txtValue.Text) = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A6"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue.Focus()
                    Exit Sub
                End If
                ' The duplicate check ignores case. For example, typing " red " when "Red" is
                ' listed compares "RED" with "RED" and the value is rejected.
                For intLoop = 0 To lbxValue.ItemCount - 1
                    If Trim(txtValue.Text.ToUpper) = lbxValue.GetItemText(intLoop).ToUpper Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Value " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue.Text = ""
                        txtValue.Focus()
                        Exit Sub
                    End If
                Next intLoop
                ' AddValueRow needs the shared table to exist. In create mode the table is built
                ' when the Static option is chosen.
                AddValueRow()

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
                ' Update mode: the list was disabled by cmdEdit_Click, so SelectedIndex still
                ' points at the value being edited.
                If txtValue.Text.Trim = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A6"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue.Focus()
                    Exit Sub
                End If
                lbxValue.Enabled = True
                ' Column 2 is PROPERTYVALUE. The row is found by list position, which matches the
                ' row position because the list is unsorted.
                dsprop.Tables(0).Rows(lbxValue.SelectedIndex)(2) = Trim(txtValue.Text)
                txtValue.Text = ""
                ' Restores both captions so the next click adds again.
                cmdAdd.Text = "&Add"
                cmdEdit.Text = "&Edit"
                ' Focus returns whether the list took focus. Edit and Delete are enabled only if
                ' it did.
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
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    ' Adds txtValue's text to the table that lbxValue is bound to. Columns are written by
    ' position: 0 is PID, 1 is PROPERTYID, 2 is PROPERTYVALUE. The PID of -99999 is never
    ' saved, because saving sends only the column 2 text.
    Private Sub AddValueRow()
        Dim drownewrow As DataRow = dsprop.Tables(0).NewRow
        drownewrow(0) = -99999
        drownewrow(1) = strPropID
        drownewrow(2) = Trim(txtValue.Text)
        dsprop.Tables(0).Rows.Add(drownewrow)
        ' AcceptChanges leaves the new row as unchanged. Saving reads the rows directly rather
        ' than their row states.
        dsprop.Tables(0).AcceptChanges()
    End Sub

    ''' <summary>
    ''' Toggles between starting an edit and cancelling it. The Edit button's caption changes to
    ''' "&amp;Cancel" while an edit is open.
    ''' </summary>
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Try
            If lbxValue.SelectedIndex <> -1 Then
                If cmdEdit.Text = "&Edit" Then
                    ' The selected text is copied into the text box, and cmdAdd becomes "&Update"
                    ' so that its next click overwrites this value.
                    txtValue.Text = lbxValue.Text
                    txtValue.Focus()
                    cmdAdd.Text = "&Update"
                    cmdEdit.Enabled = False
                    cmdDelete.Enabled = False
                    ' Locking the list keeps the selection fixed, so the update writes to the same
                    ' row that was copied.
                    lbxValue.Enabled = False
                    If lbxValue.ItemCount = 0 Then
                        cmdDelete.Enabled = False
                        cmdEdit.Enabled = False
                    Else
                        cmdEdit.Enabled = True
                        cmdDelete.Enabled = False
                        cmdEdit.Text = "&Cancel"
                    End If
                Else
                    ' Cancel: the captions and the list are restored and the text in the box is
                    ' dropped without being written.
                    cmdEdit.Text = "&Edit"
                    cmdAdd.Text = "&Add"
                    txtValue.Text = ""
                    cmdDelete.Enabled = True
                    lbxValue.Enabled = True
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected values from the shared table only. Edit-mode saving later finds them
    ''' missing from the current list and sends them as removals.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            If lbxValue.SelectedIndex <> -1 Then
                Dim selectedindx As Integer
                ' The loop runs from the last selected item down to the first, so removing a row
                ' does not shift the positions of selected items still to be removed.
                For selectedindx = lbxValue.SelectedIndices.Count - 1 To 0 Step -1
                    dsprop.Tables(0).Rows.Remove(TryCast(lbxValue.SelectedItems(selectedindx), DataRowView).Row)
                Next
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
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Any click on a non-empty list enables Edit and Delete. The handlers themselves check that a
    ''' value is selected.
    ''' </summary>
    Private Sub lbxValue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxValue.Click
        Try
            If lbxValue.ItemCount > 0 Then
                cmdEdit.Enabled = True
                cmdDelete.Enabled = True
            Else
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
                Exit Sub
            End If
        End Try

    End Sub

    Private Sub lbxValue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxValue.GotFocus
        Try
            If lbxValue.ItemCount > 0 Then
                cmdEdit.Enabled = True
                cmdDelete.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save_Data_New()
    End Sub

    ''' <summary>
    ''' Checks the inputs, then calls NEWPROPERTY in create mode or UPDATEPROPERTY in edit mode. The
    ''' form closes only after a successful call. A failed name check or an exception leaves it
    ''' open.
    ''' </summary>
    Private Sub Save_Data_New()
        Try
            If txtProperty.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A8"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtProperty.Focus()
                Exit Sub
            Else
                ' A static property must have at least one value. This guarantees the
                ' value-joining loop below runs at least once.
                If (rdgprop.SelectedIndex = 1) And (lbxValue.ItemCount = 0) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A152"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtValue.Focus()
                    Exit Sub
                End If
            End If
            If intSaveMode = 0 Then
                If ValidateName() Then
                    Dim strValues As String
                    ' In create mode the PID parameter is sent as "-1" in place of an existing id.
                    strPropID = "-1"
                    ' Parameter names are paired with values by position, so arlParam and arlValue
                    ' must be filled in the same order.
                    Dim arlParam As New ArrayList
                    arlParam.Add("PID")
                    arlParam.Add("PNAME")
                    arlParam.Add("PDESC")
                    arlParam.Add("DTYPE")
                    arlParam.Add("PFLG")
                    arlParam.Add("PRVAL")
                    Dim arlValue As New ArrayList
                    arlValue.Add(strPropID)
                    arlValue.Add(Trim(txtProperty.Text))
                    arlValue.Add(Trim(txtDesc.Text))
                    If rdgprop.SelectedIndex = 1 Then
                        arlValue.Add("Static")
                        arlValue.Add("0")
                        ' Joins every value in column 2 with a single separator character. For
                        ' example, rows A, B and C become A, separator, B, separator, C, passed as
                        ' PRVAL.
                        For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                            If intLoop = 0 Then
                                strValues = dsprop.Tables(0).Rows(intLoop)(2)
                            Else
                                strValues = strValues & "Š" & dsprop.Tables(0).Rows(intLoop)(2)
                            End If
                        Next
                        arlValue.Add(strValues)
                    Else
                        ' A user-defined property sends its chosen type with flag "1" and an empty
                        ' value string. Static properties send "Static" with flag "0".
                        arlValue.Add(cmbData.EditValue.ToString)
                        arlValue.Add("1")
                        arlValue.Add("")
                    End If
                    objDB.storeProcedureNonQuery("NEWPROPERTY", arlParam, arlValue)
                Else
                    Exit Sub
                End If
            Else
                ' The property's own id is excluded from the name check, so saving under an
                ' unchanged name is not reported as a clash.
                If ValidateName(strPropID) Then
                    Dim arlParam As New ArrayList
                    Dim strNewPropValue As String
                    Dim strDelPropValue As String
                    Dim strPropValue As String
                    Dim strPropValueRemove As String
                    arlParam.Add("PID")
                    arlParam.Add("PNAME")
                    arlParam.Add("PDESC")
                    arlParam.Add("DTYPE")
                    arlParam.Add("PFLG")
                    arlParam.Add("PRNEW")
                    arlParam.Add("PRRMV")
                    Dim arlValue As New ArrayList
                    arlValue.Add(strPropID)
                    arlValue.Add(Trim(txtProperty.Text))
                    arlValue.Add(Trim(txtDesc.Text))
                    If rdgprop.SelectedIndex = 1 Then
                        arlValue.Add("Static")
                        arlValue.Add("0")
                    Else
                        arlValue.Add(cmbData.EditValue)
                        arlValue.Add("1")
                    End If
                    ' For Date or Numeric properties no value table was loaded, so the count of
                    ' tables is checked before the rows are read.
                    If dsprop.Tables.Count <> 0 AndAlso dsprop.Tables(0).Rows.Count > 0 Then
                        For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                            arrnew.Add(Trim(dsprop.Tables(0).Rows(intLoop)(2).ToString))
                        Next
                    End If
                    ' BinarySearch is only correct on a sorted list, so both lists are sorted
                    ' before they are compared.
                    arrold.Sort()
                    arrnew.Sort()
                    ' Values in the new list but not the old become additions, and values in the
                    ' old list but not the new become removals. For example, old {A, B, C} and new
                    ' {B, C, D} give adds {D} and removes {A}.
                    For intLoop = 0 To arrnew.Count - 1
                        If arrold.BinarySearch(arrnew(intLoop)) < 0 Then
                            arradd.Add(arrnew(intLoop))
                        End If
                    Next
                    For intLoop = 0 To arrold.Count - 1
                        If arrnew.BinarySearch(arrold(intLoop)) < 0 Then
                            arrrmv.Add(arrold(intLoop))
                        End If
                    Next
                    ' The unassigned string is Nothing, which compares equal to "", so the first
                    ' value is taken as it is and later values are added after a separator.
                    For Each strNewPropValue In arradd
                        If strPropValue = "" Then
                            strPropValue = strNewPropValue
                        Else
                            strPropValue = strPropValue + "Š" + strNewPropValue
                        End If
                    Next
                    For Each strDelPropValue In arrrmv
                        If strPropValueRemove = "" Then
                            strPropValueRemove = strDelPropValue
                        Else
                            strPropValueRemove = strPropValueRemove + "Š" + strDelPropValue
                        End If
                    Next
                    ' With nothing added or nothing removed, the joined strings are still Nothing.
                    ' They are turned into "" before being passed as PRNEW and PRRMV.
                    If strPropValue Is Nothing Then strPropValue = ""
                    If strPropValueRemove Is Nothing Then strPropValueRemove = ""
                    arlValue.Add(strPropValue)
                    arlValue.Add(strPropValueRemove)
                    objDB.storeProcedureNonQuery("UPDATEPROPERTY", arlParam, arlValue)
                Else
                    Exit Sub
                End If
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub Save_Data()
        Try
            If txtProperty.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A8"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtProperty.Focus()
                Exit Sub
            End If
            If rdgprop.SelectedIndex = 0 Then
                If intSaveMode = 1 Then
                    If strDataType = "UserDefined" Then
                        If Trim(txtProperty.Text) <> strproptxt Then
                            If ValidateName(strPropID) Then Exit Sub
                        End If
                        edituserdata()
                    Else 'static to index
                        If Trim(txtProperty.Text) <> strproptxt Then
                            If ValidateName(strPropID) Then Exit Sub
                        End If
                        objDB.cmdExecuteNonQuery("update properties set propertyflag='1', datatype='Text' where propertyid ='" & Replace(strPropID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        edituserdata()
                    End If
                Else
                    If ValidateName() = True Then Exit Sub
                    strPropID = (GETMAXNO("PROPERTIES", "PR", 6))
                    adduserdata()
                End If
            Else
                If intSaveMode = 1 Then
                    If strDataType = "Static" Then
                        If lbxValue.ItemCount = 0 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A152"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If Trim(txtProperty.Text) <> strproptxt Then
                            If ValidateName(strPropID) Then Exit Sub
                        End If
                        editstaticdata()
                    Else
                        If lbxValue.ItemCount = 0 Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Message("A152"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If Trim(txtProperty.Text) <> strproptxt Then
                            If ValidateName(strPropID) Then Exit Sub
                        End If
                        objDB.cmdExecuteNonQuery("update properties set propertyflag='0', datatype='Static' where propertyid ='" & Replace(strPropID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                        editstaticdata()
                    End If
                Else
                    If lbxValue.ItemCount = 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A152"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If ValidateName() = True Then txtProperty.Focus() : Exit Sub
                    strPropID = (GETMAXNO("PROPERTIES", "PR", 6))
                    addstaticdata()
                End If
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    Private Function addstaticdata()
        Dim arlParam As ArrayList
        Dim arlValue As ArrayList
        Try
            arlParam = New ArrayList
            arlParam.Add("PID")
            arlParam.Add("PNAME")
            arlParam.Add("PDESC")
            arlParam.Add("DTYPE")
            arlParam.Add("PFLG")
            arlValue = New ArrayList
            arlValue.Add(strPropID)
            arlValue.Add(Trim(txtProperty.Text))
            arlValue.Add(Trim(txtDesc.Text))
            arlValue.Add("Static")
            arlValue.Add("0")
            objDB.storeProcedureNonQuery("NEWPROPERTY", arlParam, arlValue)
            For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                intPropValueID = Max_ID("PID", "PROPERTYVALUE")
                objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE (PID,PROPERTYID,PROPERTYVALUE) VALUES (" & intPropValueID & ",'" & Replace(strPropID, "'", "''") & "','" & Replace(Trim(dsprop.Tables(0).Rows(intLoop)(2).ToString), "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Function
            End If
        Finally
            arlValue = Nothing
            arlParam = Nothing
        End Try
    End Function

    Private Function editstaticdata()
        Dim arlParam As ArrayList
        Dim arlValue As ArrayList
        Try
            arlParam = New ArrayList
            arlParam.Add("PID")
            arlParam.Add("PNAME")
            arlParam.Add("PDESC")
            arlParam.Add("DTYPE")
            arlValue = New ArrayList
            arlValue.Add(strPropID)
            arlValue.Add(Trim(txtProperty.Text))
            arlValue.Add(Trim(txtDesc.Text))
            arlValue.Add("Static")
            objDB.storeProcedureNonQuery("UPDATEPROPERTY", arlParam, arlValue)
            For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                arrnew.Add(Trim(dsprop.Tables(0).Rows(intLoop)(2).ToString))
            Next
            arrold.Sort()
            arrnew.Sort()
            For intLoop = 0 To arrnew.Count - 1
                If arrold.BinarySearch(arrnew(intLoop)) < 0 Then
                    arradd.Add(arrnew(intLoop))
                End If
            Next
            For intLoop = 0 To arrold.Count - 1
                If arrnew.BinarySearch(arrold(intLoop)) < 0 Then
                    arrrmv.Add(arrold(intLoop))
                End If
            Next
            For intLoop = 0 To arradd.Count - 1
                intPropValueID = Max_ID("PID", "PROPERTYVALUE")
                objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE (PID,PROPERTYID,PROPERTYVALUE) VALUES(" & intPropValueID & ",'" & Replace(strPropID, "'", "''") & "','" & Replace(Trim(arradd(intLoop).ToString), "'", "''") & "')", Nothing, Nothing, Nothing, Nothing)
            Next
            For intLoop = 0 To arrrmv.Count - 1
                objDB.cmdExecuteNonQuery("delete from propertyvalue where propertyid= '" & Replace(strPropID, "'", "''") & "' and propertyvalue='" & Replace(Trim(arrrmv(intLoop).ToString), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Function
            End If
        Finally
            arlValue = Nothing
            arlParam = Nothing
        End Try
    End Function

    Private Function adduserdata()
        Dim arlParam As ArrayList
        Dim arlValue As ArrayList
        Try
            arlParam = New ArrayList
            arlParam.Add("PID")
            arlParam.Add("PNAME")
            arlParam.Add("PDESC")
            arlParam.Add("DTYPE")
            arlParam.Add("PFLG")
            arlValue = New ArrayList
            arlValue.Add(strPropID)
            arlValue.Add(Trim(txtProperty.Text))
            arlValue.Add(Trim(txtDesc.Text))
            arlValue.Add(cmbData.Text.Trim)
            arlValue.Add("1")
            objDB.storeProcedureNonQuery("NEWPROPERTY", arlParam, arlValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Function
            End If
        Finally
            arlValue = Nothing
            arlParam = Nothing
        End Try
    End Function

    Private Function edituserdata()
        Dim arlParam As ArrayList
        Dim arlValue As ArrayList
        Try
            arlParam = New ArrayList
            arlParam.Add("PID")
            arlParam.Add("PNAME")
            arlParam.Add("PDESC")
            arlParam.Add("DTYPE")
            arlValue = New ArrayList
            arlValue.Add(strPropID)
            arlValue.Add(Trim(txtProperty.Text))
            arlValue.Add(Trim(txtDesc.Text))
            arlValue.Add(cmbData.Text.Trim)
            objDB.storeProcedureNonQuery("UPDATEPROPERTY", arlParam, arlValue)
            For intLoop = 0 To dsprop.Tables(0).Rows.Count - 1
                arrnew.Add(Trim(dsprop.Tables(0).Rows(intLoop)(2).ToString))
            Next
            arrold.Sort()
            arrnew.Sort()
            For intLoop = 0 To arrnew.Count - 1
                If arrold.BinarySearch(arrnew(intLoop)) < 0 Then
                    arradd.Add(arrnew(intLoop))
                End If
            Next
            For intLoop = 0 To arrold.Count - 1
                If arrnew.BinarySearch(arrold(intLoop)) < 0 Then
                    arrrmv.Add(arrold(intLoop))
                End If
            Next
            For intLoop = 0 To arrrmv.Count - 1
                objDB.cmdExecuteNonQuery("delete from propertyvalue where propertyid= '" & Replace(strPropID, "'", "''") & "' and propertyvalue='" & Replace(Trim(arrrmv(intLoop).ToString), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
            Next
            For intLoop = 0 To arradd.Count - 1
                intPropValueID = Max_ID("PID", "PROPERTYVALUE")
                objDB.cmdExecuteNonQuery("Insert into PROPERTYVALUE (PID,PROPERTYID,PROPERTYVALUE) VALUES(" & intPropValueID & ",'" & Replace(strPropID, "'", "''") & "','" & Replace(Trim(arradd(intLoop).ToString), "'", "''") & "''" & ")", Nothing, Nothing, Nothing, Nothing)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Function
            End If
        Finally
            arlValue = Nothing
            arlParam = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True when no other property has the same name, ignoring case, and False after
    ''' telling the user about a clash. If an exception occurs, the function ends without a return
    ''' value and so returns False.
    ''' </summary>
    Private Function ValidateName(Optional ByVal strID As String = "") As Boolean
        Try
            Dim strPropertyName As String
            ' Both sides are upper-cased, so for example "Colour" and "COLOUR" count as the same
            ' name.
            If intSaveMode = 0 Then
                strPropertyName = objDB.cmdExecuteScalar("select propertyname from PROPERTIES where Upper(propertyname)='" & Replace(UCase(Trim(txtProperty.Text)), "'", "''") & "'", False)
            Else
                strPropertyName = objDB.cmdExecuteScalar("select propertyname from PROPERTIES where Upper(propertyname) ='" & Replace(UCase(Trim(txtProperty.Text)), "'", "''") & "' and propertyid <> '" & Replace(strID, "'", "''") & "'", False)
            End If
            ' The scalar call's result is treated as a clash unless it equals the string "-1".
            If strPropertyName <> CStr(-1) Then
                XtraMessageBox.Show(Me, Message("A10"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProperty.Focus()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Function
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Pressing Enter in the value box does the same work as cmdAdd: it adds a value or updates the
    ''' selected one, depending on cmdAdd's caption.
    ''' </summary>
    Private Sub txtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtValue.KeyDown
        Try
            If e.KeyCode = System.Windows.Forms.Keys.Enter Then
                If cmdAdd.Text = "&Add" Then
                    If Trim(txtValue.Text) = "" Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A6"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue.Focus()
                        Exit Sub
                    End If
                    ' This local counter hides the form-level intLoop inside this handler.
                    Dim intLoop As Integer
                    For intLoop = 0 To lbxValue.ItemCount - 1
                        ' The duplicate check ignores case, as in cmdAdd_Click.
                        If Trim(txtValue.Text.ToUpper) = lbxValue.GetItemText(intLoop).ToUpper Then
                            DevExpress.XtraEditors.XtraMessageBox.Show("Value " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtValue.Text = ""
                            txtValue.Focus()
                            Exit Sub
                        End If
                    Next intLoop
                    AddValueRow()
                    txtValue.Text = ""
                Else
                    lbxValue.Enabled = True
                    If txtValue.Text = "" Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A6"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtValue.Focus()
                        Exit Sub
                    End If
                    ' Update mode writes the trimmed text into the list item at the selected
                    ' position. The list is then re-enabled and the Add caption restored.
                    lbxValue.SetItemValue(Trim(txtValue.Text), lbxValue.SelectedIndex)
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
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    '****************
    'DYNAMIC -PROPERTY
    '****************
    Private Sub btnDynDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDynDel.Click
        ' Removes the selected dynamic values from the shared table. As with static values,
        ' removals take effect only through the comparison made when saving.
        Try
            If lbxDynProp.SelectedIndex <> -1 Then
                Dim selectedindx As Integer
                ' The loop walks the selection backwards, so rows removed earlier do not shift the
                ' positions of items still to be removed.
                For selectedindx = lbxDynProp.SelectedIndices.Count - 1 To 0 Step -1
                    dsprop.Tables(0).Rows.Remove(CType(lbxDynProp.SelectedItems(selectedindx), DataRowView).Row)
                Next
                If lbxDynProp.ItemCount = 0 Then
                    cmdDynDel.Enabled = False
                    cmdDynDelAll.Enabled = False

                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub btnDynDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDynDelAll.Click
        Try
            ' Empties the shared table. In edit mode every loaded value is then sent as a removal
            ' when saving.
            dsprop.Tables(0).Rows.Clear()
            cmdDynDel.Enabled = False
            cmdDynDelAll.Enabled = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the shared value table to the list box of the chosen option and enables the matching
    ''' panel. Index 0 is user-defined and index 1 is static.
    ''' </summary>
    Private Sub rdgProp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdgprop.SelectedIndexChanged
        Try
            If rdgprop.SelectedIndex = 0 Then
                pnlData.Enabled = True
                pnlStatic.Enabled = False
                If intSaveMode = 1 Then
                    ' In edit mode the table moves to the dynamic list only if the static list has
                    ' values. Unbinding lbxValue stops both lists from showing the same table.
                    If lbxValue.ItemCount > 0 Then
                        lbxDynProp.DataSource = (dsprop.Tables(0))
                        lbxDynProp.DisplayMember = "PROPERTYVALUE"
                        lbxDynProp.ValueMember = "PID"
                        lbxValue.DataSource = Nothing
                    End If
                Else
                    ' In create mode only Text keeps a value list. For any other type the rows are
                    ' cleared.
                    If cmbData.Text = "Text" Then
                        lbxDynProp.DataSource = (dsprop.Tables(0))
                        lbxDynProp.DisplayMember = "PROPERTYVALUE"
                        lbxDynProp.ValueMember = "PID"
                        lbxValue.DataSource = Nothing
                    Else
                        dsprop.Tables(0).Clear()
                    End If
                End If
            Else
                If intSaveMode = 1 Then
                    ' In edit mode a property can become static only if its loaded type was Text.
                    ' Otherwise the option is set back to 0, which runs this handler again for the
                    ' user-defined layout.
                    If strcmbdatatxt <> "Text" Then
                        XtraMessageBox.Show(Message("A300"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        rdgprop.SelectedIndex = 0
                        Exit Sub
                    End If

                    If dsprop.Tables.Count > 0 Then
                        lbxValue.DataSource = (dsprop.Tables(0))
                        lbxValue.DisplayMember = "PROPERTYVALUE"
                        lbxValue.ValueMember = "PID"
                        lbxDynProp.DataSource = Nothing
                    End If
                Else
                    ' In create mode the table is built on first use with the columns PID,
                    ' PROPERTYID and PROPERTYVALUE. AddValueRow fills these by position.
                    If dsprop.Tables.Count = 0 Then
                        Dim tab1 As New DataTable
                        Dim cols As DataColumn() = New DataColumn(3) {}
                        cols(0) = New DataColumn("PID", Type.GetType("System.Int32"))
                        cols(1) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
                        cols(2) = New DataColumn("PROPERTYVALUE", Type.GetType("System.String"))
                        tab1.Columns.AddRange(cols)
                        dsprop.Tables.Add(tab1)
                        lbxValue.DataSource = (dsprop.Tables(0))
                        lbxValue.DisplayMember = "PROPERTYVALUE"
                        lbxValue.ValueMember = "PID"
                        lbxDynProp.DataSource = Nothing
                    Else
                        lbxValue.DataSource = (dsprop.Tables(0))
                        lbxValue.DisplayMember = "PROPERTYVALUE"
                        lbxValue.ValueMember = "PID"
                        lbxDynProp.DataSource = Nothing
                    End If
                End If
                ' Only the static panel stays usable while the Static option is selected.
                pnlData.Enabled = False
                pnlStatic.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub cmbData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbData.SelectedIndexChanged
        Try
            ' Only Text properties hold a value list, so choosing any other type empties the
            ' shared table.
            If cmbData.Text <> "Text" Then
                If dsprop.Tables.Count > 0 Then
                    dsprop.Tables(0).Clear()
                End If
            End If
            If intSaveMode = 1 Then
                If strcmbdatatxt <> "" Then
                    ' The user is asked to confirm only when the selected type differs from the
                    ' loaded type. The message is PP9 when the loaded type was Date and PP8
                    ' otherwise.
                    If strcmbdatatxt <> cmbData.Text Then
                        If strcmbdatatxt.ToUpper <> "DATE" Then
                            If XtraMessageBox.Show(Message("PP8"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                ' Answering No puts the loaded type back. That runs this handler
                                ' again, and because the types then match, no second question is
                                ' asked.
                                cmbData.Text = strcmbdatatxt
                            End If
                        Else
                            If XtraMessageBox.Show(Message("PP9"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                cmbData.Text = strcmbdatatxt
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
                Exit Sub
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
