' Lets a user build a folder template (Add) or change a stored one (Edit). The template is a tree
' of folders and files, a grid of profiles and a column chooser. The constructor fixes the mode,
' and Load fills the tables before clearing blnFillTemplate. In Edit mode, profile and column
' changes made after loading set the focused node's ApplyChange flag. The column chooser moves
' rows between three DataSets: available properties, default columns and assigned columns, with
' the assigned columns kept in OrderID order. A click on the default or available grid sets blnDC
' or blnDP, and these flags decide which grid cmdAddProperty takes its row from.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer's component container is disposed only on an explicit Dispose (disposing
        ' True); the base XtraForm dispose runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim TemplateID As String
    Dim blnclbxOtherRight As Boolean
    ''' <summary>
    ''' While False, the next rdoProfileOption change is ignored and the flag is set back to True,
    ''' so only one programmatic change is swallowed.
    ''' </summary>
    Dim blnShowLookUp As Boolean
    ''' <summary>
    ''' Either "Add" or "Edit", set once in the constructor; handlers flag ApplyChange only in
    ''' "Edit".
    ''' </summary>
    Dim strFormMode As String
    Dim strFolderTemplateID As String
    ''' <summary>
    ''' FolTemplateID of the tree node whose settings are shown, taken from the focused node after
    ''' an Edit load.
    ''' </summary>
    Dim strFolderID As String
    ''' <summary>
    ''' Holds the "FolderTemplate" table the tree is bound to, keyed by FolTemplateID with
    ''' FolParentID as the parent key.
    ''' </summary>
    Dim dsFolderTemplate As DataSet
    ''' <summary>
    ''' True only while Load fills the form, so that change handlers fired by the filling do not
    ''' mark the focused node's ApplyChange.
    ''' </summary>
    Dim blnFillTemplate As Boolean
    Dim intID As Integer
    Dim dsProp As DataSet
    Dim blnApplyAllFolder As Boolean
    Dim dtProperty As DataTable
    Dim blnhandle As Boolean
    Dim inthandle As Int16
    Dim dslkp As DataSet
    Dim WithEvents rpilookupedit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Dim rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    ''' <summary>
    ''' Profile grid rows with columns Add, ProfileID, Profile Name, Description and Default; Add
    ''' and Default hold the strings "1" or "0".
    ''' </summary>
    Dim dtProfile As DataTable
    Dim WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim dsFileright As DataSet
    Dim dtRight As DataTable
    Dim dsUser As DataSet
    Dim StrDelete As String
    Dim strtempuserid As String
    Dim blnclbxRight As Boolean
    Dim blnOwnerChange As Boolean
    Dim blnClickUser As Boolean
    Dim blnSecurity As Boolean
    Dim blnRight As Boolean
    ''' <summary>
    ''' Properties not yet assigned as columns, loaded from the properties table with the property
    ''' id in column 0 and the name in column 1.
    ''' </summary>
    Dim dsAvailProp As DataSet
    ''' <summary>
    ''' Assigned columns, table "DefCol" (propertyid, File Attributes, OrderID); the grid shows them
    ''' in OrderID order.
    ''' </summary>
    Dim dsAssgProp As DataSet
    ''' <summary>
    ''' Default file-attribute columns that are not assigned, in the same "DefCol" layout, so rows
    ''' can move between the two sets.
    ''' </summary>
    Dim dsDefProp As DataSet
    ''' <summary>
    ''' Set when the available-properties grid was clicked last; cmdAddProperty then takes its row
    ''' from that grid.
    ''' </summary>
    Dim blnDP As Boolean
    Dim blnCCSet As Boolean
    ''' <summary>
    ''' Set when the default-columns grid was clicked last; at most one of blnDC and blnDP is True
    ''' after a click.
    ''' </summary>
    Dim blnDC As Boolean
    Dim blnColoumnChoser As Boolean
    Dim strFileFolderID As String
    Dim ExitEvent As Boolean
    Dim Extn As String

    ''' <summary>
    ''' blnNew opens an empty template (Add); otherwise template strTemplateID is edited (Edit).
    ''' </summary>
    Public Sub New(ByVal blnNew As Boolean, ByVal strTemplateID As String)
        InitializeComponent()
        ' IIf evaluates both branches and returns Object, which is converted to String; any blnNew
        ' of False gives "Edit".
        strFormMode = IIf(blnNew, "Add", "Edit")
        TemplateID = strTemplateID
    End Sub

    ''' <summary>
    ''' Builds the template's tables. Add starts from one root folder; Edit loads the template's
    ''' name, its folders and files with their settings, and shows the root's settings.
    ''' </summary>
    Private Sub frmNewFolderTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            dsFolderTemplate = New DataSet
            dsAvailProp = New DataSet
            dsAssgProp = New DataSet
            dsDefProp = New DataSet
            dtProfile = New DataTable
            dtRight = New DataTable
            SetUserDefineTables()
            ' Raised before any filling and lowered at the end, so the Add or Edit filling does
            ' not count as user changes to the focused node.
            blnFillTemplate = True
            If strFormMode = "Add" Then
                AddDefaultTreeNode()
            Else
                Fill_FolderTemplateMaster()
                FillTemplateStructure()
                SetAllDatainEditMode()
            End If
            ApplyDefaultSeting()
            ' Only after the defaults are applied does an Edit load take the focused node's key
            ' and show that node's own settings over them.
            If strFormMode = "Edit" AndAlso trvFolder.FocusedNode IsNot Nothing Then
                strFolderID = trvFolder.FocusedNode("FolTemplateID").ToString
                setFocusNodeData()
            End If
            blnFillTemplate = False
        Catch ex As Exception
            ' Every error is logged, and it is shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The folders and files of template TemplateID (FOLDERTEMPLATESTRUCTURE) as the tree's rows,
    ''' bound the way AddDefaultTreeNode binds a new root.
    ''' </summary>
    Private Sub FillTemplateStructure()
        ' Rows come sorted by FILEFOLDERID and are read by the named @tid parameter bound to
        ' TemplateID.
        Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select * from FOLDERTEMPLATESTRUCTURE where FTID = @tid order by FILEFOLDERID")
        Dim ds As New DataSet
        fbCmd.Parameters.Add("@tid", TemplateID)
        objDB.cmdDataset(fbCmd, ds, Nothing, "Structure")
        For Each r As DataRow In ds.Tables("Structure").Rows
            Dim drTree As DataRow = dsFolderTemplate.Tables("FolderTemplate").NewRow
            ' An id starting with "TF" marks a file, whose icon index comes from its name's
            ' extension: for "report.pdf" GetExtension gives ".pdf", which is passed to
            ' GetIconIDX. Every other row is a folder and gets index 0.
            drTree("Icon") = IIf(r("FILEFOLDERID").ToString.StartsWith("TF"), GetIconIDX(IO.Path.GetExtension(r("FILEFOLDERNAME").ToString)), 0)
            drTree("FolTemplateID") = r("FILEFOLDERID")
            drTree("FolderName") = r("FILEFOLDERNAME")
            ' FOLDERHEADER becomes the parent key; the tree nests a row under the row whose
            ' FolTemplateID equals it.
            drTree("FolParentID") = r("FOLDERHEADER")
            drTree("FilePath") = ""
            drTree("SubFolder") = False
            drTree("ApplyChange") = False
            ' A null flag in the database reads as False, so only a stored true value sets each of
            ' the three apply-parent flags.
            drTree("ApplyParentProfile") = Not IsDBNull(r("APPLYPARENTPROFILE")) AndAlso CBool(r("APPLYPARENTPROFILE"))
            drTree("ApplyParentSecurity") = Not IsDBNull(r("APPLYPARENTSECURITY")) AndAlso CBool(r("APPLYPARENTSECURITY"))
            drTree("ApplyParentAudit") = Not IsDBNull(r("APPLYPARENTAUDIT")) AndAlso CBool(r("APPLYPARENTAUDIT"))
            dsFolderTemplate.Tables("FolderTemplate").Rows.Add(drTree)
        Next
        ' The table is bound after all rows are added; key, parent and image fields then turn the
        ' flat rows into the folder hierarchy.
        Me.trvFolder.DataSource = dsFolderTemplate.Tables("FolderTemplate")
        Me.trvFolder.KeyFieldName = "FolTemplateID"
        Me.trvFolder.ParentFieldName = "FolParentID"
        Me.trvFolder.ImageIndexFieldName = "Icon"
        ' PopulateColumns makes one column per table column, so the six bookkeeping columns are
        ' hidden right after it.
        Me.trvFolder.PopulateColumns()
        For Each col As String In New String() {"FilePath", "SubFolder", "ApplyChange", "ApplyParentProfile", "ApplyParentSecurity", "ApplyParentAudit"}
            Me.trvFolder.Columns(col).Visible = False
        Next
        ' Best fit is applied to the visible columns only, after the hiding above.
        Me.trvFolder.BestFitVisibleOnly = True
        Me.trvFolder.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Columns are built only while dtProfile has none, so repeated calls rebind the grid and set
    ''' up the editors without duplicating columns.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            If dtProfile.Columns.Count = 0 Then
                Dim dcProfile(5) As DataColumn
                dcProfile(0) = New DataColumn("Add", System.Type.GetType("System.String"))
                dcProfile(1) = New DataColumn("ProfileID", System.Type.GetType("System.String"))
                dcProfile(2) = New DataColumn("Profile Name", System.Type.GetType("System.String"))
                dcProfile(3) = New DataColumn("Description", System.Type.GetType("System.String"))
                dcProfile(4) = New DataColumn("Default", System.Type.GetType("System.String"))
                dtProfile.Columns.AddRange(dcProfile)
            End If
            gdProfile.DataSource = dtProfile
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            ' The checked and unchecked values are the strings "1" and "0" that ProfileData
            ' writes; a DBNull cell shows as grayed.
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("Add").ColumnEdit = rpiChkReq
            ' Default is placed at visible position 4, after Add, Profile Name and Description.
            gvProfile.Columns("Default").VisibleIndex = 4
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Grayed
            rpiDefault.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Standard
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("Default").ColumnEdit = rpiDefault
            ' VisibleIndex -1 hides ProfileID, but it stays in the view, where ProfileData reads
            ' it to match template rows.
            gvProfile.Columns("ProfileID").VisibleIndex = -1
            gvProfile.Columns("Profile Name").Caption = "Profile"
            gvProfile.Columns("Description").Caption = "Description"
            gvProfile.Columns("Add").Width = 40
            gvProfile.Columns("Profile Name").Width = 100
            gvProfile.Columns("Description").Width = 200
            gvProfile.Columns("Default").Width = 55
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Default").OptionsColumn.AllowEdit = True
            gvProfile.Columns("Add").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns("Add").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns("Default").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowFocus = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowMove = False
            gvProfile.Columns("Description").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Add").OptionsColumn.AllowMove = False
            gvProfile.Columns("Default").OptionsColumn.AllowMove = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the profile rows from all profiles. Without a template, only the profile named
    ''' GENERAL is ticked as added and default; with one, every row is cleared and then the
    ''' template's profiles are ticked, each with its own default flag.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False, Optional ByVal strProfileTemplateID As String = Nothing)
        Dim dtrProfile As DataRow
        Dim dtgeneral As DataTable
        Dim c, i, j, k As Integer
        Try
            dtProfile.Rows.Clear()
            dtgeneral = objDB.cmdDataTable("Select profileid,profilename,profiledesc from profile")
            For c = 0 To dtgeneral.Rows.Count - 1
                dtrProfile = dtProfile.NewRow
                ' If CreateProfileTable has not yet made the columns, the method stops here and
                ' leaves dtProfile with no rows, since they were cleared above.
                If dtProfile.Columns.Count = 0 Then
                    Exit Sub
                End If
                ' The match ignores case, so "General" becomes "GENERAL" and that profile gets Add
                ' and Default set to 1.
                If dtgeneral.Rows(c)("PROFILENAME").ToString.ToUpper = "GENERAL" Then
                    dtrProfile(0) = 1
                    dtrProfile(4) = 1
                Else
                    dtrProfile(0) = 0
                    dtrProfile(4) = 0
                End If
                dtrProfile(1) = dtgeneral.Rows(c)("PROFILEID")
                dtrProfile(2) = dtgeneral.Rows(c)("PROFILENAME")
                dtrProfile(3) = dtgeneral.Rows(c)("PROFILEDESC")
                dtProfile.Rows.Add(dtrProfile)
            Next
            dtgeneral.Dispose()
            If blnProfileTemplet Then
                ' Clearing goes through the grid view by row handle, so it covers the rows as the
                ' view currently lists them.
                For i = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(i, gvProfile.Columns(0), "0")
                    gvProfile.SetRowCellValue(i, gvProfile.Columns(4), "0")
                Next
                Dim fbCmd As New FirebirdSql.Data.FirebirdClient.FbCommand("select * from profiletemplate where PROFTEMPID = @p0")
                fbCmd.Parameters.Add("@p0", strProfileTemplateID)
                dtgeneral = objDB.cmdDataset(fbCmd, New DataSet, Nothing, "P").Tables("P")
                For j = 0 To dtgeneral.Rows.Count - 1
                    For k = 0 To gvProfile.RowCount - 1
                        ' Each template row is compared with every grid row by ProfileID, so a
                        ' profile missing from the profile table is not shown.
                        If gvProfile.GetRowCellValue(k, gvProfile.Columns("ProfileID")) = dtgeneral.Rows(j)("PROFILEID") Then
                            gvProfile.SetRowCellValue(k, gvProfile.Columns(0), "1")
                            ' DEFAULTPROFILE is compared with True through late binding; any other
                            ' value leaves Default at "0".
                            If dtgeneral.Rows(j)("DEFAULTPROFILE") = True Then
                                gvProfile.SetRowCellValue(k, gvProfile.Columns(4), "1")

                            Else
                                gvProfile.SetRowCellValue(k, gvProfile.Columns(4), "0")
                            End If
                        End If
                    Next
                Next
                dtgeneral.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' The shared command object is disposed whether the fill succeeded or failed.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ' The column chooser's grids and buttons take part only while ChkPropertyDisplay is checked.
    Private Sub Coloumnchooser()
        Try
            ' Rows turn black and the four buttons turn on only while ChkPropertyDisplay is
            ' checked; otherwise rows are light gray and the buttons are off.
            Dim rowColor As Color = IIf(ChkPropertyDisplay.Checked, Color.Black, Color.LightGray)
            gvAssgProp.Appearance.Row.ForeColor = rowColor
            gvAvailProp.Appearance.Row.ForeColor = rowColor
            gvDefCol.Appearance.Row.ForeColor = rowColor
            cmdAddProperty.Enabled = ChkPropertyDisplay.Checked
            cmdRemoveProperty.Enabled = ChkPropertyDisplay.Checked
            cmdUp.Enabled = ChkPropertyDisplay.Checked
            cmdDown.Enabled = ChkPropertyDisplay.Checked
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The default columns of a folder: the eight file attributes (DC0001 to DC0008) assigned in
    ''' order, every property available, no default column left over.
    ''' </summary>
    Private Sub SetDefaultColoumnChooser()
        ' Both the assigned and the default tables are rebuilt with the same three columns, so a
        ' row removed from one can be added to the other without mapping.
        Try
            Dim strAttributes() As String = {"Description", "Size", "Version", "Out By", "Pages", "Modified Date", "Created Date", "Accessed Date"}
            dsAssgProp.Tables.Clear()
            dsDefProp.Tables.Clear()
            For Each ds As DataSet In New DataSet() {dsAssgProp, dsDefProp}
                Dim dt As New DataTable("DefCol")
                dt.Columns.Add("propertyid")
                dt.Columns.Add("File Attributes")
                dt.Columns.Add("OrderID", Type.GetType("System.Double"))
                ds.Tables.Add(dt)
            Next
            For i As Integer = 0 To strAttributes.Length - 1
                ' For i from 0 to 7 the id is "DC000" with i+1 appended, giving DC0001 to DC0008,
                ' with OrderID 1 to 8 in array order.
                dsAssgProp.Tables("DefCol").Rows.Add("DC000" & (i + 1), strAttributes(i), i + 1)
            Next
            ' Columns are cleared before rebinding so the grid builds them from the new table;
            ' column 0 (propertyid) and column 2 (OrderID) are then hidden.
            gvAssgProp.Columns.Clear()
            gdAssgProp.DataSource = dsAssgProp.Tables("DefCol")
            gvAssgProp.Columns(0).Visible = False
            gvAssgProp.Columns(1).Width = 500
            gvAssgProp.Columns(2).Visible = False
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            ' Every property is listed as available, sorted by name under the caption "Other File
            ' Indexes", because nothing but the eight attributes is assigned in this default
            ' state.
            dsAvailProp = objDB.cmdDataset("select propertyid,propertyname as ""Other File Indexes"" from properties order by propertyname")
            gvAvailProp.Columns.Clear()
            gdAvailProp.DataSource = dsAvailProp.Tables(0)
            gvAvailProp.Columns(0).Visible = False
            gvAvailProp.Columns(1).Width = 500
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Option 0 takes the parent's profiles (grid locked, defaults shown), 1 the folder's own
    ''' profiles, 2 a profile template, whose list opens.
    ''' </summary>
    Private Sub rdoProfileOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoProfileOption.SelectedIndexChanged
        Try
            ' A change made while blnShowLookUp is False (SetProfileData choosing a template) is
            ' not the user's.
            If blnShowLookUp = False Then
                ' Re-arming here means the next change of option is treated as the user's again.
                blnShowLookUp = True
                Return
            End If
            If rdoProfileOption.SelectedIndex = 0 Then
                gdProfile.Enabled = False
                ' Option 0 reloads the profile list with only GENERAL ticked, and the grid stays
                ' read-only.
                ProfileData(False, Nothing)
            ElseIf rdoProfileOption.SelectedIndex = 1 Then
                gdProfile.Enabled = True
            ElseIf rdoProfileOption.SelectedIndex = 2 Then
                ShowTemplateList("Profile")
            End If
            ' "And" evaluates both sides; the node is flagged only in Edit mode after loading has
            ' finished.
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' The chosen profile template is shown by name with its profiles; none chosen goes back to
    ' option 0.
    Private Sub lkupProfieTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupProfieTemplate.Closed
        ' The choice arrives through pbxDeletePT's Text and Tag, which
        ' lkupProfieTemplate_EditValueChanged fills before the list closes.
        Try
            lkupProfieTemplate.Visible = False
            If pbxDeletePT.Text = "" Then
                pbxDeletePT.Tag = Nothing
                ' Going back to option 0 raises SelectedIndexChanged, which reloads the default
                ' profiles when blnShowLookUp is True.
                rdoProfileOption.SelectedIndex = 0
            Else
                rdoProfileOption.Visible = False
                lblPTTitle.Visible = True
                pbxDeletePT.Visible = True
                gdProfile.Enabled = False
                ' The Tag holds the chosen template key, which ProfileData uses to tick that
                ' template's profiles in the now locked grid.
                ProfileData(True, pbxDeletePT.Tag)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub lkupProfieTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupProfieTemplate.EditValueChanged
        ' EditValue is kept as the template key and Text as its display name; the Closed handler
        ' reads both.
        pbxDeletePT.Tag = lkupProfieTemplate.EditValue
        pbxDeletePT.Text = lkupProfieTemplate.Text
    End Sub

    Private Sub cmdAddProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProperty.Click
        'Add an available property to the assigned property grid once clicked on add new property
        Try
            ' With neither flag set, for example before any grid click, no row moves, but the node
            ' is still flagged in Edit mode.
            If blnDP = True Then AddAssignedProperty(Me.gvAvailProp, dsAvailProp.Tables(0))
            If blnDC = True Then AddAssignedProperty(Me.gvDefCol, dsDefProp.Tables(0))
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Moves the focused row of a source grid (available or default properties) to the end of the
    ''' assigned properties.
    ''' </summary>
    Private Sub AddAssignedProperty(ByVal gvSource As GridView, ByVal dtSource As DataTable)
        ' The check is on the selection count, but the row copied and removed is the focused one.
        If gvSource.SelectedRowsCount > 0 Then
            Dim drvw As DataRow = dsAssgProp.Tables(0).NewRow
            drvw(0) = gvSource.GetRowCellValue(gvSource.FocusedRowHandle, gvSource.Columns(0))
            drvw(1) = gvSource.GetRowCellValue(gvSource.FocusedRowHandle, gvSource.Columns(1))
            ' The new OrderID is one more than the OrderID of the last assigned grid row: a last
            ' OrderID of 8 gives 9, so the row sorts to the end.
            drvw(2) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.RowCount - 1, Me.gvAssgProp.Columns(2)) + 1
            dsAssgProp.Tables(0).Rows.Add(drvw)
            ' Removing the row from its source table keeps the same property from being assigned
            ' twice.
            dtSource.Rows.Remove(gvSource.GetDataRow(gvSource.FocusedRowHandle))
            gvSource.RefreshData()
            SortAssignedProperties()
        End If
    End Sub

    ''' <summary>
    ''' Sorts the assigned table by OrderID and swaps in a sorted copy, so table positions match
    ''' grid order. MoveAssignedProperty depends on this because it uses row handles as table
    ''' indexes. Any earlier reference to dsAssgProp.Tables(0) then points at the discarded table.
    ''' </summary>
    Private Sub SortAssignedProperties()
        dsAssgProp.Tables(0).DefaultView.Sort = dsAssgProp.Tables(0).Columns(2).ColumnName
        Dim dtView As DataTable = dsAssgProp.Tables(0).DefaultView.ToTable
        dsAssgProp.Tables.Clear()
        dsAssgProp.Tables.Add(dtView)
        Me.gdAssgProp.DataSource = dsAssgProp.Tables(0)
        Me.gvAssgProp.RefreshData()
    End Sub

    Private Sub cmdRemoveProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProperty.Click
        'This functionality will remove the existing property from assigned properties and will add it to available/default properties grid
        Try
            If Me.gvAssgProp.SelectedRowsCount > 0 Then
                Dim drvw As DataRow
                'to identify whether the property is a default property or a varaint property, default property will be starting with _PR, if this _PR is not there in the beginning of default property then it is identified as a variant property
                If gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(0)).ToString.Substring(0, 2) = "PR" Then
                    'If the selected Property is a varaint property, then this functionality should add the property to the available properties grid
                    drvw = dsAvailProp.Tables(0).NewRow
                    drvw(0) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(0))
                    drvw(1) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(1))
                    dsAvailProp.Tables(0).Rows.Add(drvw)

                Else
                    'If the selected Property is a Default property, then this functionality should add the property to the Default properties grid
                    drvw = dsDefProp.Tables(0).NewRow
                    drvw(0) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(0))
                    drvw(1) = Me.gvAssgProp.GetRowCellValue(Me.gvAssgProp.FocusedRowHandle, Me.gvAssgProp.Columns(1))
                    ' A returned default column goes to the end of the default list: with 2 rows
                    ' already there, it gets OrderID 3.
                    drvw(2) = Me.gvDefCol.RowCount + 1
                    dsDefProp.Tables(0).Rows.Add(drvw)
                End If
                Me.gvAvailProp.RefreshData()
                Me.gvDefCol.RefreshData()
                ' Deleting leaves gaps in OrderID, so removing 3 from 1 to 5 leaves 1, 2, 4, 5
                ' until a move renumbers them.
                Me.gvAssgProp.DeleteRow(Me.gvAssgProp.FocusedRowHandle)
                Me.gvAssgProp.RefreshData()

            End If
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        'This functionality is used to bring up the selected property and thereby changing the place/index of the property.
        MoveAssignedProperty(-1)
    End Sub

    Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        'This functionality is used to bring down the selected property and thereby changing the place/index of the property.
        MoveAssignedProperty(1)
    End Sub

    ''' <summary>
    ''' Swaps the focused assigned property with the one above (offset -1) or below (offset 1) it.
    ''' </summary>
    Private Sub MoveAssignedProperty(ByVal offset As Integer)
        Try
            ' A move needs exactly one selected row, and multi-select is turned off so that it
            ' stays one.
            If Me.gvAssgProp.SelectedRowsCount = 1 Then
                Me.gvAssgProp.OptionsSelection.MultiSelect = False
                Dim Row As Integer
                Dim PropName As String, PropCap As String
                Row = Me.gvAssgProp.FocusedRowHandle
                ' The top row has nowhere to move up to, the last row nowhere to move down to.
                If Row + offset < 0 Or Row + offset > Me.gvAssgProp.RowCount - 1 Then
                    Exit Sub
                End If
                ' The upper row of the two is taken out and put back below the other. For A, B, C
                ' with C focused and moved up, removing B gives A, C, and reinserting B at 2 gives
                ' A, C, B.
                Dim Upper As Integer = Math.Min(Row, Row + offset)
                'Fetch the values of the upper row
                PropName = Me.gvAssgProp.GetRowCellValue(Upper, Me.gvAssgProp.Columns(0))
                PropCap = Me.gvAssgProp.GetRowCellValue(Upper, Me.gvAssgProp.Columns(1))
                Dim drvw As DataRow
                drvw = dsAssgProp.Tables(0).NewRow
                drvw(0) = PropName
                drvw(1) = PropCap
                ' This OrderID is temporary; the loop below renumbers every row by its position.
                drvw(2) = Upper + 1
                ' The grid handle is used directly as a table index, which holds while the table
                ' is in the grid's OrderID order, as SortAssignedProperties leaves it.
                dsAssgProp.Tables(0).Rows.RemoveAt(Upper)
                ' Committing after the removal and after the insert leaves no pending row states
                ' behind the rebuilt table.
                dsAssgProp.Tables(0).AcceptChanges()
                dsAssgProp.Tables(0).Rows.InsertAt(drvw, Upper + 1)
                dsAssgProp.Tables(0).AcceptChanges()
                Dim Cnt As Short
                ' OrderID becomes position plus one, so A, C, B gets 1, 2, 3 and the sort keeps
                ' the new order.
                For Cnt = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                    dsAssgProp.Tables(0).Rows(Cnt)(2) = Cnt + 1
                Next Cnt
                dsAssgProp.Tables(0).AcceptChanges()
                SortAssignedProperties()
                ' Focus follows the moved row to its new position, so repeated clicks keep moving
                ' the same property.
                Me.gvAssgProp.FocusedRowHandle = Row + offset
            End If
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then trvFolder.FocusedNode.Item("ApplyChange") = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only the default and available grids are handled, so a click on the assigned grid leaves the
    ''' last choice in place.
    ''' </summary>
    Private Sub gdDefCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdDefCol.Click, gdAvailProp.Click
        'This functionality is used to identify if the user has clicked on the default, available or the assigned properties grid.
        blnDC = sender Is gdDefCol
        blnDP = sender Is gdAvailProp
    End Sub

End Class
End Namespace
