' Collects search criteria and hands the search to the main form: free text, a date range or day
' count, a file size, a flag, a location picked in the vault browser, and profile property
' conditions. On load it fills the profile, owner, checkout and flag lists from database queries,
' starts collapsed with Search disabled, and disables the main form. Each criterion checkbox and
' the profile toggle then decide again whether Search may be enabled. Choosing a profile loads its
' properties into the property lookup, and FillPropfile loads saved conditions into the grid.
' cmdSearch_Click checks the text, prepares or reuses the main form's "<Search>" tab, hides this
' dialog and runs the grid fill and the database search. State is shared through outer variables
' such as objMain, strSearchPath, strProfID and blnAdvSearch, and caught errors go to WriteLog,
' with a message box only when Show_Error is True.
Imports TaskScheduler
Imports System.Configuration
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Namespace DranoLia
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Holds the vault browser dialog; btnEdit_ButtonClick creates a new one on each click and
    ''' disposes it after ShowDialog returns.
    ''' </summary>
    Private WithEvents frmOV As Openvault.frmOpenvault

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: cmdProfile_Click()
    ' Description: Used for change visible property of Profile Search group.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmdProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProfile.Click
        Try
            ' The button caption is the toggle state, so the comparison must match the caption
            ' text set below exactly. "&Profile Search" means collapsed, and the form grows to 566
            ' to show the profile group. Otherwise it shrinks back to 352, the same height
            ' formSetting uses.
            If cmdProfile.Text = "&Profile Search" Then
                Me.Height = 566
                cmdProfile.Text = "&Hide Profile Search"
                cmdProfile.Image = ImageCollection(0)
                ' blnAdvSearch records that the profile section is open, and
                ' cbkSize_CheckedChanged reads it to keep Search enabled.
                blnAdvSearch = True
                cmdSearch.Enabled = True
                ' The condition label and radio group appear only once the profile grid holds at
                ' least one row; with zero rows they stay hidden.
                If gvProfileSearch.RowCount = 0 Then
                    lblCondition.Visible = False
                    rdoAdvCond.Visible = False
                Else
                    lblCondition.Visible = True
                    rdoAdvCond.Visible = True
                End If
            Else
                cmdProfile.Text = "&Profile Search"
                Me.Height = 352
                blnAdvSearch = False
                ' When collapsing, Search stays enabled only while text, a date, a size or a flag
                ' still gives a criterion.
                If txtSearchText.Text.Trim <> "" Or cbkDate.Checked Or cbkSize.Checked Or cbkFlag.Checked Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
                ' Image 1 is the collapsed-state icon, also set on load, while image 0 marks the
                ' expanded state.
                cmdProfile.Image = ImageCollection(1)
            End If
        Catch ex As Exception
            ' Each catch in this form logs the full exception text first. When Show_Error is False
            ' it leaves silently, keeping whatever the steps before the failure had already
            ' changed.
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    
    ' /*
    ' / ::  Form : frmSearch
    ' / ::  Function : frmSearch_FormClosing()
    ' / ::  Action : Close the Advance form query
    ' /*
    Private Sub frmSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Undoes the disabling done at the end of frmSearch_Load, whichever way the dialog closes,
        ' including the close in cmdClose_Click.
        objMain.Enabled = True
    End Sub
    ' /*
    ' / ::  Form : frmSearch
    ' / ::  Function : frmSearch_load()
    ' / ::  Action : Fill the profiles in the search
    ' /*
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here. formSetting resets height and groups first. GetProfile then sets the
        ' profile lookup to 1, which raises lkupProfile_EditValueChanged and fills the property
        ' lookup before the user sees the form.
        Try
            LoadApplicationIcon(Me)
            Call formSetting()
            Call GetProfile()
            Call GetOwner()
            Me.Owner = objMain
            Me.Text = strDVTitle.ToString() + " - Search"
            ' strSearchPath(0) holds the display path of the last vault selection and
            ' strSearchPath(1) its ID, both written by btnEdit_ButtonClick. An empty path shows
            ' "Melranex" on the button instead.
            If strSearchPath(0).ToString = "" Then
                btnEdit.Text = "Melranex"
            Else
                btnEdit.Text = strSearchPath(0).ToString
            End If
            cmdProfile.Image = ImageCollection(1)
            ' Search starts disabled because no criterion is set yet; the checkbox handlers and
            ' the profile toggle enable it later.
            cmdSearch.Enabled = False
            rdoVersion.Enabled = False

            blnSaveSearch = False

            ' Runs after GetProfile has already triggered NewFilePropFile, so the property lookup
            ' keeps its data source but loses any columns.
            lkupProperty.Properties.Columns.Clear()

            dsFlag = New DataSet
            ' Column 0 of each FLAGMASTER row is the flag name and column 1 its image ID.
            dsFlag = objDB.cmdDataset("Select FLGNAME,FLAGIMAGEID FROM FLAGMASTER")

            '***** Filling in the FLAG  value in the Combobox
            imgCmbFlag.Properties.SmallImages = objMain.ImgFlag
            Dim i As Integer
            ' Each row adds an item whose value and image index are both the image ID, so that ID
            ' must be a valid index into objMain.ImgFlag. The description is then set through
            ' Items(i), which lines up only because the combo starts empty. For example, row
            ' ("Red", 2) gives an item with value 2, image 2 and description "Red".
            For i = 0 To dsFlag.Tables(0).Rows.Count - 1
                imgCmbFlag.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", dsFlag.Tables(0).Rows(i).Item(1), dsFlag.Tables(0).Rows(i).Item(1))})
                imgCmbFlag.Properties.Items(i).Description = dsFlag.Tables(0).Rows(i).Item(0)
            Next i
            ' Comes last, so a failure in an earlier step leaves the main form enabled. It is
            ' re-enabled in FormClosing, cmdClose_Click and cmdSearch_Click.
            objMain.Enabled = False
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: formSetting()
    ' Description: Form setting of advance search.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub formSetting()
        Try
            ' 352 is the collapsed height, matching the collapsed branch of cmdProfile_Click. Date
            ' and size groups wait for their checkboxes, a SelectedIndex of -1 leaves both date
            ' radios unselected, and file-name search is on by default.
            Me.Height = 352
            grpDate.Enabled = False
            grpSize.Enabled = False
            rdoDate.SelectedIndex = -1
            rdoDays.SelectedIndex = -1
            cbkFileName.Checked = True
            ' Clears the shared query text so a previous search does not carry over into this one.
            strSearchQuery = ""
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: GetProfile()
    ' Description: Get the entire profile in the lookupedit.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub GetProfile()
        Try
            ' Column 0 (Profilename) is shown and column 1 (Profileid) is the hidden key, so the
            ' lookup's EditValue is a profile ID.
            Dim dsProfile As DataSet = objDB.cmdDataset("Select Profilename,Profileid from Profile")
            '' Fill Profile data in the lookupedit
            lkupProfile.Properties.DataSource = dsProfile.Tables(0)
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsProfile.Tables(0).Columns(0).ToString()))
            lkupProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsProfile.Tables(0).Columns(1).ToString()))
            lkupProfile.Properties.DisplayMember = dsProfile.Tables(0).Columns(0).ToString()
            lkupProfile.Properties.ValueMember = dsProfile.Tables(0).Columns(1).ToString()
            lkupProfile.Properties.Columns.Item(0).Caption = "Profile Name"
            lkupProfile.Properties.Columns.Item(1).Caption = "Profile ID"
            lkupProfile.Properties.Columns(dsProfile.Tables(0).Columns(1).ToString()).Visible = False
            lkupProfile.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
            ' Selects the profile whose ID is 1 and raises EditValueChanged. If no profile has
            ' that ID, the handler finds no row and leaves the property lookup unfilled.
            lkupProfile.EditValue = 1
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: GetOwner()
    ' Description: Get the entire owner in the lookupedit.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub GetOwner()
        Try
            ' Only users with delflag '1' are listed, sorted by name. The one table backs both the
            ' owner and the checkout lookups, so both offer the same users with UserID as value.
            Dim dsOwner As DataSet = objDB.cmdDataset("Select UserName,UserID from USERMASTER where delflag='1' Order by UserName")
            'Fill Owner data in the lookupedit
            lkupOwner.Properties.DataSource = dsOwner.Tables(0)
            lkupOwner.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsOwner.Tables(0).Columns(0).ToString()))
            lkupOwner.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsOwner.Tables(0).Columns(1).ToString()))
            lkupOwner.Properties.DisplayMember = dsOwner.Tables(0).Columns(0).ToString()
            lkupOwner.Properties.ValueMember = dsOwner.Tables(0).Columns(1).ToString()
            lkupOwner.Properties.Columns.Item(0).Caption = "User Name"
            lkupOwner.Properties.Columns.Item(1).Caption = "User ID"
            lkupOwner.Properties.Columns(dsOwner.Tables(0).Columns(1).ToString()).Visible = False
            lkupOwner.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
            'Fill owner to the checkout
            lkupCheckout.Properties.DataSource = dsOwner.Tables(0)
            lkupCheckout.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsOwner.Tables(0).Columns(0).ToString()))
            lkupCheckout.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dsOwner.Tables(0).Columns(1).ToString()))
            lkupCheckout.Properties.DisplayMember = dsOwner.Tables(0).Columns(0).ToString()
            lkupCheckout.Properties.ValueMember = dsOwner.Tables(0).Columns(1).ToString()
            lkupCheckout.Properties.Columns.Item(0).Caption = "User Name"
            lkupCheckout.Properties.Columns.Item(1).Caption = "User ID"
            lkupCheckout.Properties.Columns(dsOwner.Tables(0).Columns(1).ToString()).Visible = False
            lkupCheckout.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: lkupProfile_EditValueChanged()
    ' Description: Get the property according to profile id and retrieves the default value.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.EditValueChanged
        Try
            ' Values with no matching row, such as a cleared lookup, are ignored. Item(1) is
            ' Profileid from GetProfile's query, stored in strProfID for NewFilePropFile to read.
            If Not lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue) Is Nothing Then
                Dim val As DataRowView = lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue)
                strProfID = val.Item(1).ToString()
                Call NewFilePropFile()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: NewFilePropFile()
    ' Description: Get the property according to profile id and retrieves the default value.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub NewFilePropFile()
        Try
            lkupProperty.Properties.Columns.Clear()
            Dim strSqle As String
            ' Lists each property of the chosen profile with its default value and data type.
            ' Single quotes in strProfID are doubled so they stay inside the literal; for example,
            ' O'1 is sent as 'O''1'.
            strSqle = "select P.PROPERTYID,P.PROPERTYNAME,S.DEFAULTVALUE,P.DATATYPE " _
                    & " FROM PROPERTIES P, PROFILEPROPERTIES S, PROFILE  PF WHERE P.PROPERTYID=S.PROPERTYID " _
                    & " AND PF.PROFILEID=S.PROFILEID " _
                    & " AND PF.PROFILEID ='" & Replace(strProfID, "'", "''") & "'"
            Dim ds As New DataSet
            ' The result is loaded into the new DataSet under the table name "Profile", so
            ' Tables(0) is this result.
            objDB.cmdDataset(strSqle, ds, "Profile")
            '' Fill Profile data in the lookupedit
            lkupProperty.Properties.DataSource = ds.Tables(0)
            lkupProperty.Properties.DisplayMember = ds.Tables(0).Columns.Item("PROPERTYNAME").ColumnName
            ' The property lookup shows names and returns PROPERTYID as its value.
            lkupProperty.Properties.ValueMember = ds.Tables(0).Columns.Item("PROPERTYID").ColumnName

            ' Hides grid columns by position. FillPropfile maps positions 0, 2 and 3 to Condition,
            ' ProfileName and PropertyID, so reordering the grid columns would hide different
            ' fields.
            gvProfileSearch.Columns.Item(0).VisibleIndex = -1
            gvProfileSearch.Columns.Item(2).VisibleIndex = -1
            gvProfileSearch.Columns.Item(3).VisibleIndex = -1
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: FillPropfile()
    ' Description: Fill the profile conditions of the saved search in the grid.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub FillPropfile(ByVal intSSno As Integer)
        ' Public, so other code can reload the saved conditions of search number intSSno into the
        ' grid. The query swaps names: ssprofile.Criteria comes back as Condition and
        ' ssprofile.Condition as Criteria, and the grid columns follow these aliases. intSSno is
        ' an Integer, so only its digits are joined into the SQL.
        Try
            Dim ds As New DataSet
            Dim strSqle As String
            strSqle = "select ssprofile.Criteria as Condition,ssprofile.ProfileID,profile.ProfileName, " _
                 & " ssprofile.PropertyID,properties.PropertyName,ssprofile.Condition as Criteria, " _
                 & " ssprofile.VAL as PropertyValue from ssprofile ,profile , properties where " _
                 & " ssprofile.PROFILEID = profile.profileid and " _
                 & " ssprofile.PROPERTYID = properties.PROPERTYID" _
                 & " And ssprofile.SSNO = " & intSSno
            Dim dsValue As New DataSet
            objDB.cmdDataset(strSqle, dsValue, "Profile")
            
            gdProfileSearch.DataSource = dsValue.Tables(0)
            ' Binds the seven grid columns by position to the query's aliases, so the grid must
            ' have at least seven columns.
            gvProfileSearch.Columns(0).FieldName = "Condition"
            gvProfileSearch.Columns(1).FieldName = "ProfileID"
            gvProfileSearch.Columns(2).FieldName = "ProfileName"
            gvProfileSearch.Columns(3).FieldName = "PropertyID"
            gvProfileSearch.Columns(4).FieldName = "PropertyName"
            gvProfileSearch.Columns(5).FieldName = "Criteria"
            gvProfileSearch.Columns(6).FieldName = "PropertyValue"
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: cbkDate_CheckedChanged()
    ' Description: Enable the date range search condition.
    ' Inputs: None.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cbkDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkDate.CheckedChanged
        Try
            ' Checking selects the date-range radio, whose handler clears the day-count radio and
            ' enables both pickers. Both pickers start at now, giving a range of today. Unchecking
            ' clears strDateCond and resets the pickers to Nothing, the default DateTime.
            If cbkDate.Checked Then
                grpDate.Enabled = True
                rdoDate.SelectedIndex = 0
                rdoDays.SelectedIndex = -1
                cmdDateMode.Text = "Created Date"
                dtpFrom.DateTime = Date.Now
                dtpThrough.DateTime = Date.Now
                cmdSearch.Enabled = True
            Else
                strDateCond = ""
                grpDate.Enabled = False
                cmdDateMode.Text = ""
                dtpFrom.DateTime = Nothing
                dtpThrough.DateTime = Nothing
                ' Search stays enabled only while text, a size or a flag still gives a criterion.
                If txtSearchText.Text.Trim <> "" Or cbkSize.Checked Or cbkFlag.Checked Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: cmdClose_Click()
    ' Description: When you press cancel button this form is closed.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Try
            ' The toolbar search button is disabled when the dialog closes this way.
            objMain.Enabled = True
            objMain.tbtnSearch.Enabled = False
            ' The "<Search>" tag is how this method and cmdSearch_Click recognise the search tab,
            ' and the block matches the one in cmdSearch_Click. After AddTabPage, index Count - 2
            ' is selected: with five pages, page 3 becomes the new Search tab and is named "3".
            If objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                objMain.tcMain.SelectedTabPageIndex = objMain.tcMain.TabPages.Count - 2
                objMain.tcMain.SelectedTabPage.Text = "Search"
                objMain.tcMain.SelectedTabPage.Name = objMain.tcMain.SelectedTabPageIndex
                objMain.tcMain.SelectedTabPage.Tag = "<Search>"
                objMain.tcMain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
                objMain.tbtnSaveSearch.Enabled = False
            End If
            ' Closing raises frmSearch_FormClosing, which enables the main form again.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: cbkSize_CheckedChanged()
    ' Description: Enable the file size search condition.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cbkSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkSize.CheckedChanged
        Try
            If cbkSize.Checked = True Then
                grpSize.Enabled = True
                ' "At Least" is the default size comparison whenever size search is switched on.
                cmbSize.Text = "At Least"
                cmdSearch.Enabled = True
            Else
                grpSize.Enabled = False
                cmbSize.Text = ""
                ' Search stays enabled while text, a date, a flag or profile search still gives a criterion.
                If txtSearchText.Text.Trim <> "" Or cbkDate.Checked Or cbkFlag.Checked Or blnAdvSearch Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: rdoDate_SelectedIndexChanged()
    ' Description: When you select the radio button, date time picker is enabled and you can search 
    '              file according to date wise.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub rdoDate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDate.SelectedIndexChanged
        Try
            ' Index 0 is the date-range mode; choosing it clears the day-count radio and enables
            ' the pickers. Any other index, including -1 set by formSetting or by
            ' rdoDays_SelectedIndexChanged, disables them.
            If rdoDate.SelectedIndex = 0 Then
                rdoDays.SelectedIndex = -1
                dtpFrom.Enabled = True
                dtpThrough.Enabled = True
            Else
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: rdoDays_SelectedIndexChanged()
    ' Description: When you select this radio button you can give the number of days.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub rdoDays_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoDays.SelectedIndexChanged
        Try
            ' Mirrors rdoDate_SelectedIndexChanged. Each handler clears the other radio, and that
            ' change raises the other handler, so at most one of date range or day count stays
            ' active. spnDays is enabled only in the day-count mode.
            If rdoDays.SelectedIndex = 0 Then
                rdoDate.SelectedIndex = -1
                spnDays.Enabled = True
            Else
                spnDays.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: btnEdit_ButtonClick()
    ' Description: Form frmopenvault is open and you can search path.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnEdit_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnEdit.ButtonClick
        Try
            'Show the openvault for selecting search filelocation
            frmOV = New Openvault.frmOpenvault(strUserId, "SEARCH", "", False, "*.msg", "DV", False)
            ' On OK, only the first selected name path and ID path are kept. frmSearch_Load reads
            ' them back to restore the button text next time.
            If frmOV.ShowDialog() = Windows.Forms.DialogResult.OK Then
                btnEdit.Text = frmOV.arrNamePath(0).ToString
                strSearchPath(0) = btnEdit.Text
                strSearchPath(1) = frmOV.arrIDPath(0).ToString
            End If
            ' Disposed after both OK and Cancel; a new dialog is built on the next click.
            frmOV.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Name: cmdSearch_Click()
    ' Description: Runs the search and shows the result in the main form.
    ' Inputs: Click Event.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Try
            ' The main form is enabled before the text check. A rejected search therefore returns
            ' with the main form enabled and this dialog still shown.
            objMain.Enabled = True
            ' The text is checked for reserved characters before the tab is prepared, so a
            ' rejected search leaves the tab as it was, and this dialog stays visible so the text
            ' can be corrected.
            If Checkstring(txtSearchText.Text.Trim(), "!&|^:'{}[]()~-+") = True Then
                XtraMessageBox.Show(objMain, Message("A140") & "' + - && || ! () {} [] ^ ~ ? : ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' An existing search tab is reused by clearing its controls. Otherwise a new tab is
            ' added and tagged, as in cmdClose_Click.
            If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Then
                objMain.tcMain.SelectedTabPage.Controls.Clear()
            ElseIf objMain.tcMain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                objMain.tcMain.SelectedTabPageIndex = objMain.tcMain.TabPages.Count - 2
                objMain.tcMain.SelectedTabPage.Text = "Search"
                objMain.tcMain.SelectedTabPage.Name = objMain.tcMain.SelectedTabPageIndex
                objMain.tcMain.SelectedTabPage.Tag = "<Search>"
                objMain.tcMain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
            End If
            ' The main form is brought forward before this dialog hides, so focus returns to it.
            Call objMain.Select()
            Call objMain.Activate()
            Me.Visible = False
            ' Each search gets a fresh clsGrid, whose GridTable is held in dtSearchTab and filled
            ' by FillSearch below.
            myClsGrid = New clsGrid
            dtSearchTab = myClsGrid.GridTable
            Call SetMainForm()
            Call objMain.SetRightPanel()
            blnSearchThread = False
            ' Records whether the picture panel was visible before it is swapped for the search
            ' panel.
            blnImgShow = objMain.pnlPicture.Visible
            objMain.pnlPicture.Visible = False
            objMain.pnlsearch.Visible = True
            objMain.picSearch.SizeMode = PictureBoxSizeMode.CenterImage
            ' Lets the main form repaint the search panel before the fill and database search
            ' below block the UI thread.
            Application.DoEvents()
            objMain.tbtnExplorer.Enabled = False
            objMain.trvSearch.Enabled = False
            ' The status bar shows how many rows of the active view are selected.
            objMain.BarStaticLeftPane.Caption = objMain.gvActiveView.SelectedRowsCount & " Objects Selected"
            Call myClsGrid.FillSearch(dtSearchTab)
            Call SearchMenuDisable()
            blnthumbnail = False
            Me.Visible = False
            ' Runs on this thread, after the result grid and menus have been prepared.
            Call SearchFromDB()
            Cursor.Current = Cursors.AppStarting
            objMain.pnlsearch.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error = True Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        Finally
            ' Finally runs on every exit, including the Exit Sub for rejected text. So even then
            ' blnSearchThread becomes True, the picture panel is shown and the search panel is
            ' hidden.
            blnSearchThread = True
            objMain.pnlPicture.Visible = True
            objMain.pnlsearch.Visible = False
        End Try
    End Sub


End Class
End Namespace
