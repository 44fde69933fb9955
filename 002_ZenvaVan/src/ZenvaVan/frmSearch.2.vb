' Sets up the search dialog and keeps the main window's tabs and panels in step with it. On load,
' it selects or creates a "<Search>" tab in the main window and resets the main window's panels.
' It then lays the dialog out for free-text or advanced mode through formSetting and fills the
' profile, owner and flag lookups from database queries. Picking a profile triggers
' lkupProfile_EditValueChanged, which refills the property lookup through NewFilePropFile. State
' is shared with the rest of the program through objMain, objdb and flags such as blnedit,
' blnrefine and blnFreeSearch. Closing the dialog re-enables the main window.
#Region "Imports"
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid

Imports OpenVault
Imports GalbeRio

Imports System
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Configuration.Assemblies


#End Region
Namespace ZenvaVan
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reference to an OpenVault form; because it is declared WithEvents, Handles clauses in this
    ''' class can subscribe to its events.
    ''' </summary>
    Private WithEvents frmOV As OpenVault.frmOpenvault

    ''' <summary>
    ''' Hides the owner and checkout lookups and their labels. The load handler calls this from its
    ''' Finally block, so the controls are hidden even if loading fails partway, although GetOwner
    ''' still binds data to them.
    ''' </summary>
    Private Sub AppyZenvaVan4() 'bug2708
        Label2.Visible = False
        lkupOwner.Visible = False
        lblOwner.Visible = False
        lkupCheckout.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Escape key handled in frmSearch_KeyUp, so the main window
    ''' is always re-enabled when the dialog goes away.
    ''' </summary>
    Private Sub frmSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        objMain.Enabled = True
    End Sub


    ''' <summary>
    ''' Reads the year from a month/day/year string. If the text contains ":", the time part is
    ''' dropped by keeping only what precedes the first space. For example, "03/14/2021 10:05:00"
    ''' becomes "03/14/2021", and the third "/" field gives 2021. On any failure, such as fewer than
    ''' three fields or non-numeric text, the error is logged and the function returns the Integer
    ''' default of 0.
    ''' </summary>
    Private Function getyear(ByVal str As String) As Integer
        Try
            If str.Contains(":") Then
                str = str.Split(Chr(32))(0)
            End If

            Return CInt((str.Split(Chr(47))(2)))

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same parsing as getyear, but returns the first "/" field. For example, "03/14/2021 10:05:00"
    ''' gives 3. Failures return 0 after logging.
    ''' </summary>
    Private Function getmonth(ByVal str As String) As Integer
        Try
            If str.Contains(":") Then
                str = str.Split(Chr(32))(0)
            End If

            Return CInt((str.Split(Chr(47))(0)))

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same parsing as getyear, but returns the second "/" field. For example, "03/14/2021" gives
    ''' 14. Failures return 0 after logging.
    ''' </summary>
    Private Function getday(ByVal str As String) As Integer
        Try
            If str.Contains(":") Then
                str = str.Split(Chr(32))(0)
            End If

            Return CInt((str.Split(Chr(47))(1)))

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

#Region "Form Events"

    Private Sub frmSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            ' Escape closes the dialog, which in turn runs frmSearch_FormClosing.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If

        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The loop does not stop at the first match, so if several tabs carry the "<Search>"
            ' tag, the last one ends up selected.
            For Each xtab As DevExpress.XtraTab.XtraTabPage In objMain.tcmain.TabPages
                If xtab.Tag = "<Search>" Then
                    objMain.tcmain.SelectedTabPage = xtab
                End If
            Next

            ' A new tab is added only when the selected tab is neither a search tab nor the "<New
            ' Tab>" page. If "<New Tab>" is selected, it stays selected and keeps its tag. The
            ' added page is addressed at Count - 2, the second-to-last position, which the code
            ' treats as the freshly added page; it is then tagged, emptied, selected and titled.
            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                If objMain.tcmain.SelectedTabPage.Tag <> "<New Tab>" Then
                    objMain.AddTabPage()
                    objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 2).Tag = "<Search>"
                    objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 2).Controls.Clear()
                    objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                    objMain.tcmain.SelectedTabPage.Text = "Search"
                    objMain.tcmain.SelectedTabPage.Name = CStr(objMain.tcmain.SelectedTabPageIndex)
                    objMain.setTabPageImage()
                End If
            End If

            objMain.tbtnSaveSearch.Enabled = False
            LoadApplicationIcon(Me)

            formSetting()

            ' Centres the dialog horizontally and places it one third of the way down the working
            ' area. For example, a 1000-pixel-high area and a 400-pixel-high form give Top = 200.
            Me.Top = CInt((Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 3)
            Me.Left = CInt((Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2)
            ' Profiles are bound only for a new search; edit mode keeps whatever the lookup
            ' already holds. GetOwner runs in both cases but binds each lookup only once.
            If blnedit = False Then
                GetProfile()
            End If
            GetOwner()

            ' An empty first search path shows "Melranex" on the button.
            If strSearchPath(0).ToString = "" Then
                btnEdit.Text = "Melranex"
            Else
                btnEdit.Text = strSearchPath(0).ToString
            End If
            ' GetProfile has just set the profile to the blank row, which can fire
            ' lkupProfile_EditValueChanged and enable cmdSearch. This check must stay after
            ' GetProfile so that a plain new search starts with the button disabled.
            If blnedit = False And blnrefine = False Then
                cmdSearch.Enabled = False
            End If

            ' The version radio group follows its check box here, because the new-search branch of
            ' formSetting leaves rdoVersion untouched.
            If cbkversionnote.Checked = False Then
                rdoVersion.Enabled = False
            Else
                rdoVersion.Enabled = True
            End If
            blnSaveSearch = False
            lkupProperty.Properties.Columns.Clear()
            objMain.ClearBottomTabs()
            blnthumbnail = False
            blnClickOnGrid = False
            objMain.visibility_GnrlTb_Bottom()
            objMain.ProfPropRightPanel.clear_PropGrid()
            objMain.ProfPropRightPanel.clear_lkpProfile()
            objMain.ProfPropRightPanel.Show_lkpProfile = False
            objMain.ProfPropRightPanel.AllowEdit = False
            objMain.cmdEditProfile.Image = My.Resources.editProfile
            objMain.cmdEditProfile.ToolTip = "Edit Profile"
            objMain.DocNoteWindow.EnableEditButton = False
            objMain.picNewTask.Enabled = False

            ' The flag combo is filled only once per form instance. Each item's value is FLGNAME,
            ' and its image index is FLAGIMAGEID into objMain.ImgFlag. The blank description
            ' passed to the constructor is replaced with the flag name, column 0, so the name
            ' appears beside the image.
            If imgCmbFlag.Properties.Items.Count = 0 Then
                Dim i As Integer
                dsFlag = New DataSet
                dsFlag = objdb.cmdDataset("Select FLGNAME,FLAGIMAGEID FROM FLAGMASTER")
                imgCmbFlag.Properties.SmallImages = objMain.ImgFlag
                For i = 0 To dsFlag.Tables(0).Rows.Count - 1
                    imgCmbFlag.Properties.Items.AddRange(New ImageComboBoxItem() {New ImageComboBoxItem("", dsFlag.Tables(0).Rows(i).Item("FLGNAME"), CInt(dsFlag.Tables(0).Rows(i).Item("FLAGIMAGEID")))})

                    imgCmbFlag.Properties.Items(i).Description = CStr(dsFlag.Tables(0).Rows(i).Item(0))

                Next
            End If

            ' For a new search, the three scope check boxes are restored from the shared flags. In
            ' edit mode, their current states are left alone.
            If blnedit = False Then
                If blnsrchcntn = True Then
                    chkContent.Checked = True
                Else
                    chkContent.Checked = False
                End If
                If blnsrchprof = True Then
                    chkProfile.Checked = True
                Else
                    chkProfile.Checked = False
                End If
                If blnsrchtxt = True Then
                    chkTextField.Checked = True
                Else
                    chkTextField.Checked = False
                End If
            End If

            fillDefaultLukups()
        Catch Exp As Exception
            WriteLog(Exp.ToString)
            If show_error Then
                MsgBox(Exp.ToString)
            End If
        Finally

            ' Placed in Finally so the owner and checkout controls are hidden whatever happened
            ' during loading.
            AppyZenvaVan4() 'bug2708

        End Try
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Change formsetting according to mode
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub formSetting()
        ' Lays out the dialog for the current mode. Free-text mode shows only the free-text panel.
        ' Advanced mode shows the criteria panel and enables each group of criterion controls
        ' according to its check box. The form height is recomputed from the visible panel each
        ' time, so this can be called again after the mode changes.
        Try
            If blnFreeSearch = True Then
                Me.AcceptButton = btnFreeTextSearch
                pnlAdvSearch.Visible = False
                txtFreeTextSearch.Focus()
                ' Free-text height comes from the link's bottom edge plus the panel's top offset
                ' plus a 48-pixel margin. For example, a link at Y=60 and 20 pixels high, with the
                ' panel at Y=10, gives 60 + 20 + 10 + 48 = 138.
                Me.Height = HlnkAdvSearch.Size.Height + HlnkAdvSearch.Location.Y + pnlFreeTextSearch.Location.Y + 48
                pnlFreeTextSearch.Visible = True
                Me.Padding = New System.Windows.Forms.Padding(10)
                ' When editing or refining, the save button appears and the link to advanced
                ' search is hidden, so the user cannot switch modes while saving.
                If blnedit = True Or blnrefine = True Then
                    btnSimSave.Visible = True
                    HlnkAdvSearch.Visible = False
                Else
                    btnSimSave.Visible = False
                    HlnkAdvSearch.Visible = True
                End If
            Else
                pnlFreeTextSearch.Visible = False
                Me.AcceptButton = cmdSearch
                txtSearchText.Focus()
                ' Advanced height is the criteria panel's height plus 38 pixels of border.
                Me.Height = pnlAdvSearch.Height + 38
                Me.Padding = New System.Windows.Forms.Padding(5)
                pnlAdvSearch.Visible = True
                ' When editing or refining, criteria may already be filled in, so every dependent
                ' control is enabled exactly when its check box is checked.
                If blnedit = True Or blnrefine = True Then

                    If cbkversionnote.Checked = True Then
                        rdoVersion.Enabled = True
                    Else
                        rdoVersion.Enabled = False
                    End If

                    If cbkSize.Checked = True Then
                        cmbSize.Enabled = True
                        spnSize.Enabled = True
                        Label4.Enabled = True
                    Else
                        cmbSize.Enabled = False
                        spnSize.Enabled = False
                        Label4.Enabled = False
                    End If
                    If cbkflag.Checked = True Then
                        lblflag.Enabled = True
                        imgCmbFlag.Enabled = True
                    Else
                        lblflag.Enabled = False
                        imgCmbFlag.Enabled = False

                    End If

                    If chkProfileSearch.Checked = True Then
                        Label5.Enabled = True
                        Label6.Enabled = True
                        Label7.Enabled = True
                        lkupProfile.Enabled = True
                        lkupProperty.Enabled = True
                        lkpPropval.Enabled = True
                        cmbCriteria.Enabled = True
                    Else
                        Label5.Enabled = False
                        Label6.Enabled = False
                        Label7.Enabled = False
                        lkupProfile.Enabled = False
                        lkupProperty.Enabled = False
                        lkpPropval.Enabled = False
                        cmbCriteria.Enabled = False
                    End If

                    If cbkDate.Checked = True Then

                        cmdDateMode.Enabled = True

                        rdoDate.Enabled = True
                        rdoDays.Enabled = True
                        ' The two radio groups are independent. Index 0 of rdoDate enables the
                        ' from/through pickers, and index 0 of rdoDays enables the day spinner, so
                        ' both can be active at once.
                        If rdoDate.SelectedIndex = 0 Then
                            lblFrom.Enabled = True
                            lblthru.Enabled = True
                            dtpFrom.Enabled = True
                            dtpThrough.Enabled = True
                        Else
                            lblFrom.Enabled = False
                            lblthru.Enabled = False
                            dtpFrom.Enabled = False
                            dtpThrough.Enabled = False
                        End If

                        If rdoDays.SelectedIndex = 0 Then
                            spnDays.Enabled = True
                            lbldays.Enabled = True
                        Else
                            spnDays.Enabled = False
                            lbldays.Enabled = False
                        End If
                    Else

                        cmdDateMode.Enabled = False
                        rdoDate.Enabled = False
                        rdoDays.Enabled = False
                        lblFrom.Enabled = False
                        lblthru.Enabled = False
                        dtpFrom.Enabled = False
                        dtpThrough.Enabled = False
                        spnDays.Enabled = False
                        lbldays.Enabled = False
                    End If


                    btnAdvSave.Visible = True
                Else
                    cmdDateMode.Enabled = False
                    rdoDate.Enabled = False
                    rdoDays.Enabled = False
                    dtpFrom.Enabled = False
                    dtpThrough.Enabled = False
                    spnDays.Enabled = False
                    lblDaysTitle.Enabled = False
                    lblthru.Enabled = False
                    lblFrom.Enabled = False
                    lbldays.Enabled = False
                    lblflag.Enabled = False
                    cmbSize.Enabled = False
                    spnSize.Enabled = False
                    LabelControl1.Enabled = False
                    LabelControl2.Enabled = False
                    cmbCriteria.Enabled = False
                    lkpPropval.Enabled = False
                    lkupProperty.Enabled = False
                    Label5.Enabled = False
                    lkupProfile.Enabled = False
                    Label6.Enabled = False
                    Label7.Enabled = False
                    MruEditPropVal.Enabled = False
                    rdoDate.SelectedIndex = -1
                    rdoDays.SelectedIndex = -1
                    cbkFileName.Checked = True

                    strSearchQuery = ""
                    btnAdvSave.Visible = False
                End If

            End If

        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Get all profiles from db and bind in lookup
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetProfile()
        ' Binds every profile to lkupProfile. Column 0 (Profilename) is displayed and column 1
        ' (Profileid) is the hidden key. An extra row with key "-99" and a blank name stands for
        ' "no profile", and lkupProfile_EditValueChanged treats that key specially.
        Try
            Dim mdscheckinprofile As DataSet
            mdscheckinprofile = objdb.cmdDataset("Select Profilename,Profileid from Profile")

            Dim dr As DataRow = mdscheckinprofile.Tables(0).NewRow()
            dr("Profileid") = "-99"
            dr("Profilename") = ""
            mdscheckinprofile.Tables(0).Rows.Add(dr)
            lkupProfile.Properties.DataSource = mdscheckinprofile.Tables(0)
            lkupProfile.Properties.Columns.Add(New LookUpColumnInfo(mdscheckinprofile.Tables(0).Columns(0).ToString))
            lkupProfile.Properties.Columns.Add(New LookUpColumnInfo(mdscheckinprofile.Tables(0).Columns(1).ToString))
            lkupProfile.Properties.DisplayMember = mdscheckinprofile.Tables(0).Columns(0).ToString
            lkupProfile.Properties.ValueMember = mdscheckinprofile.Tables(0).Columns(1).ToString
            lkupProfile.Properties.Columns(0).Caption = "Profile Name"
            lkupProfile.Properties.Columns(1).Caption = "Profile ID"
            lkupProfile.Properties.Columns(mdscheckinprofile.Tables(0).Columns(1).ToString).Visible = False
            lkupProfile.Properties.GetDataSourceRowByDisplayValue(lkupProfile.EditValue)

            ' A new search selects the blank "-99" row. In edit or refine mode, the existing
            ' selection is kept.
            If blnedit = False And blnrefine = False Then
                lkupProfile.EditValue = "-99"
            End If

        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Get all users from db and bind in lookup
    ''' </summary>
    ''' <remarks></remarks>
    Sub GetOwner()
        ' Loads users whose delFlag is '1', sorted by name. The same DataTable then becomes the
        ' source for both the owner and the checkout lookups.
        Try
            Dim mdsowner As DataSet
            mdsowner = objdb.cmdDataset("Select UserName,UserID from USERMASTER where delFlag='1' Order by UserName")
            ' The blank row is added only when at least one user came back, and it lands after the
            ' sorted names. AcceptChanges marks it as unchanged like the loaded rows.
            If mdsowner.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = mdsowner.Tables(0).NewRow()
                dr(0) = ""
                dr(1) = ""
                mdsowner.Tables(0).Rows.Add(dr)
                mdsowner.Tables(0).AcceptChanges()
            End If
            ' Each lookup is bound only while it has no data source, so repeated calls leave
            ' existing bindings and columns as they are.
            If lkupOwner.Properties.DataSource Is Nothing Then
                lkupOwner.Properties.DataSource = mdsowner.Tables(0)
                lkupOwner.Properties.Columns.Add(New LookUpColumnInfo(mdsowner.Tables(0).Columns(0).ToString))
                lkupOwner.Properties.Columns.Add(New LookUpColumnInfo(mdsowner.Tables(0).Columns(1).ToString))
                lkupOwner.Properties.DisplayMember = mdsowner.Tables(0).Columns(0).ToString
                lkupOwner.Properties.ValueMember = mdsowner.Tables(0).Columns(1).ToString
                lkupOwner.Properties.Columns(0).Caption = "User Name"
                lkupOwner.Properties.Columns(1).Caption = "User ID"
                lkupOwner.Properties.Columns(mdsowner.Tables(0).Columns(1).ToString).Visible = False
                lkupOwner.Properties.GetDataSourceRowByDisplayValue(lkupOwner.EditValue)
            End If
            If lkupCheckout.Properties.DataSource Is Nothing Then
                lkupCheckout.Properties.DataSource = mdsowner.Tables(0)
                lkupCheckout.Properties.Columns.Add(New LookUpColumnInfo(mdsowner.Tables(0).Columns(0).ToString))
                lkupCheckout.Properties.Columns.Add(New LookUpColumnInfo(mdsowner.Tables(0).Columns(1).ToString))
                lkupCheckout.Properties.DisplayMember = mdsowner.Tables(0).Columns(0).ToString
                lkupCheckout.Properties.ValueMember = mdsowner.Tables(0).Columns(1).ToString
                lkupCheckout.Properties.Columns(0).Caption = "User Name"
                lkupCheckout.Properties.Columns(1).Caption = "User ID"
                lkupCheckout.Properties.Columns(mdsowner.Tables(0).Columns(1).ToString).Visible = False
                lkupCheckout.Properties.GetDataSourceRowByDisplayValue(lkupCheckout.EditValue)
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfile.EditValueChanged
        Try
            ' Acts only when the chosen key matches a row, so a value with no matching row is
            ' ignored. The row's second column, the profile ID, becomes strProfID, and searching
            ' is enabled. A real profile reloads the property lookup for that profile, while the
            ' "-99" placeholder restores the default lookups.
            If lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue) Is Nothing = False Then
                Dim drv As DataRowView = lkupProfile.Properties.GetDataSourceRowByKeyValue(lkupProfile.EditValue)
                strProfID = drv(1).ToString
                cmdSearch.Enabled = True

                If lkupProfile.EditValue <> "-99" Then
                    NewFilePropFile()

                Else
                    fillDefaultLukups()
                End If

            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Bind properties (user defined fields) in lookup 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewFilePropFile()
        ' Rebinds lkupProperty to the properties of the profile in strProfID, each with its
        ' default value and data type. Clearing the columns first stops them from piling up when
        ' the profile changes several times.
        Try

            Dim rStr As String
            Dim dsProfiles As DataSet
            Dim drProfile As DataRow
            lkupProperty.Properties.Columns.Clear()
            ' Joins PROFILE, PROFILEPROPERTIES and PROPERTIES to get the properties linked to one
            ' profile. Any single quote in the profile ID is doubled so it stays inside the string
            ' literal.
            rStr = "select P.PROPERTYID,P.PROPERTYNAME,S.DEFAULTVALUE,P.DATATYPE  " & _
                    "FROM PROPERTIES P, PROFILEPROPERTIES S, PROFILE  PF " & _
                    "WHERE P.PROPERTYID=S.PROPERTYID  AND PF.PROFILEID=S.PROFILEID " & _
                    " AND PF.PROFILEID ='" & Replace(strProfID, "'", "''") & "'"
            dsProfiles = New DataSet

            objdb.cmdDataset(rStr, dsProfiles, "Profile")

            ' As in GetProfile, a "-99" row with a blank name is appended to stand for "no
            ' property".
            drProfile = dsProfiles.Tables("Profile").NewRow()
            drProfile.Item("PROPERTYID") = "-99"
            drProfile.Item("PROPERTYNAME") = ""
            dsProfiles.Tables("Profile").Rows.Add(drProfile)
            lkupProperty.Properties.DataSource = dsProfiles.Tables(0)
            lkupProperty.Properties.DisplayMember = dsProfiles.Tables(0).Columns("PROPERTYNAME").ColumnName
            lkupProperty.Properties.ValueMember = dsProfiles.Tables(0).Columns("PROPERTYID").ColumnName
            lkupProperty.Properties.Columns.Add(New LookUpColumnInfo(dsProfiles.Tables(0).Columns("PROPERTYID").ToString))
            lkupProperty.Properties.Columns.Add(New LookUpColumnInfo(dsProfiles.Tables(0).Columns("PROPERTYNAME").ToString))
            lkupProperty.Properties.Columns.Add(New LookUpColumnInfo(dsProfiles.Tables(0).Columns("DEFAULTVALUE").ToString))
            lkupProperty.Properties.Columns.Add(New LookUpColumnInfo(dsProfiles.Tables(0).Columns("DATATYPE").ToString))

            ' Only the property name stays visible. The ID, default value and data type are kept
            ' as hidden columns of the bound row.
            If lkupProperty.Properties.Columns.Count > 0 Then
                lkupProperty.Properties.Columns("PROPERTYID").Visible = False
                lkupProperty.Properties.Columns("DEFAULTVALUE").Visible = False
                lkupProperty.Properties.Columns("DATATYPE").Visible = False
            End If

            ' After a profile change, the property selection starts on the blank placeholder row.
            lkupProperty.EditValue = "-99"

        Catch exp As Exception
            WriteLog(exp.ToString)
            If show_error Then
                MsgBox(exp.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
