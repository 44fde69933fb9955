' Builds and edits a folder template as a tree of folder rows, with per-folder profile, property,
' security, audit and column settings, all held in the in-memory DataSet dsFolderTemplate.
' SetUserDefineTables creates the FolderTemplate table first, then the child tables, each tied to
' it by a cascading foreign key on the folder ID. The tree control is bound to FolderTemplate, and
' new nodes get generated "TDN" IDs from the shared counter intID. The shared strFolderID names
' the folder whose settings are being saved. SaveFocusNodeData replaces that folder's rows in the
' chosen child tables from the grids and option controls, then writes the three
' inherit-from-parent flags back onto the folder row.
Imports System.IO
Imports DevExpress.XtraTreeList.Nodes
Imports galbeRio
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns


Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables Declaration"

#End Region
#Region "Custom/Preinstall Functions"
    ''' <summary>
    ''' Puts the settings panels back to their starting state. All three option groups go to index
    ''' 0, which SaveFolderTemplate reads as "apply parent". The profile grid is disabled and the
    ''' template label and delete picture are hidden. The profile tag is cleared, so SaveProfileData
    ''' writes no rows unless the option is changed.
    ''' </summary>
    Private Sub ApplyDefaultSeting()

        Try

            rdoProfileOption.Visible = True
            rdoProfileOption.SelectedIndex = 0
            gdProfile.Enabled = False
            lblPTTitle.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Tag = Nothing
            pbxDeletePT.Text = ""
            CreateProfileTable()
            ProfileData(False, Nothing)
            rdoSecurityOption.Enabled = True
            CreateTableSecurity()
            FillGridRight(Nothing)
            rdoSecurityOption.SelectedIndex = 0
            rdoAuditOption.Enabled = True
            rdoAuditOption.SelectedIndex = 0
            chkAll.Checked = False
            FillProfileLookup()
            Coloumnchooser()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
#End Region
#Region "TreeList Methods"

    ''' <summary>
    ''' Adds a child folder under the focused node, handling both the button and the popup menu
    ''' item. In Add mode the focused node must have an empty FilePath. In Edit mode its ID must
    ''' start with "TD", which every ID generated here ("TDN" plus a number) does. After adding, the
    ''' new node is focused and the tree made editable so its name can be typed.
    ''' </summary>
    Private Sub btnRoot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRoot.Click, popupAddFolder.ItemClick
        Try
            If ((strFormMode = "Add") And (Me.trvFolder.FocusedNode.Item("FilePath").ToString = "")) Or _
             ((strFormMode = "Edit") And (Me.trvFolder.FocusedNode.Item("FolTemplateID").ToString.StartsWith("TD"))) Then
                AddNewFolderOrFile()
                SetProfile()
                Me.trvFolder.Focus()
                Me.trvFolder.OptionsBehavior.Editable = True
                Me.trvFolder.FocusedNode.Selected = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Creates the first, parentless row and binds the tree to the FolderTemplate table.
    ''' KeyFieldName and ParentFieldName make the tree build its hierarchy from FolTemplateID and
    ''' FolParentID. The row's ID also becomes strFolderID, so the next save targets this root.
    ''' </summary>
    Private Sub AddDefaultTreeNode()


        Try
            Dim drTree As DataRow = dsFolderTemplate.Tables("FolderTemplate").NewRow
            ' IDs come from the shared counter. For example, if intID is 3, it becomes 4 and the
            ' row ID is "TDN4". AddNewFolderOrFile uses the same counter, so the two never hand
            ' out the same number.
            intID += 1
            drTree("Icon") = 0
            drTree("FolTemplateID") = "TDN" & intID
            strFolderID = "TDN" & intID
            drTree("FolderName") = ""
            ' A null parent ID makes this a top-level node in the tree.
            drTree("FolParentID") = DBNull.Value
            drTree("FilePath") = ""
            drTree("ApplyChange") = True
            drTree("ApplyParentProfile") = True
            drTree("ApplyParentSecurity") = True
            drTree("ApplyParentAudit") = True
            dsFolderTemplate.Tables("FolderTemplate").Rows.Add(drTree)
            Me.trvFolder.DataSource = dsFolderTemplate.Tables("FolderTemplate")
            Me.trvFolder.KeyFieldName = "FolTemplateID"
            Me.trvFolder.ParentFieldName = "FolParentID"
            Me.trvFolder.ImageIndexFieldName = "Icon"
            ' PopulateColumns makes one tree column per table column, so every column except
            ' FolderName is then hidden; only the name shows and can be edited.
            Me.trvFolder.PopulateColumns()
            Me.trvFolder.Columns("FolderName").Visible = True
            Me.trvFolder.Columns("FolderName").OptionsColumn.AllowMove = False
            Me.trvFolder.Columns("FilePath").Visible = False
            Me.trvFolder.Columns("SubFolder").Visible = False
            Me.trvFolder.Columns("ApplyChange").Visible = False
            Me.trvFolder.Columns("ApplyParentProfile").Visible = False
            Me.trvFolder.Columns("ApplyParentSecurity").Visible = False
            Me.trvFolder.Columns("ApplyParentAudit").Visible = False
            Me.trvFolder.BestFitVisibleOnly = True
            Me.trvFolder.BestFitColumns()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Adds an empty child row whose parent is the focused node. Because the tree is bound to the
    ''' table, adding the row makes the node appear. The parent is then expanded, and the focus
    ''' moves to its last child, which is the new node. The new row inherits profile, security and
    ''' audit from its parent by default.
    ''' </summary>
    Private Sub AddNewFolderOrFile()

        Try
            Dim drTree As DataRow = dsFolderTemplate.Tables("FolderTemplate").NewRow
            intID += 1
            drTree("Icon") = 0
            drTree("FolTemplateID") = "TDN" & intID
            drTree("FolderName") = ""
            If trvFolder.FocusedNode Is Nothing Then
                drTree("FolParentID") = DBNull.Value
            Else
                ' The focused node's key becomes the parent ID, so the new node appears beneath
                ' it.
                drTree("FolParentID") = trvFolder.FocusedNode.Item("FolTemplateID").ToString
            End If

            drTree("FilePath") = ""
            drTree("SubFolder") = False
            drTree("ApplyChange") = True
            drTree("ApplyParentProfile") = True
            drTree("ApplyParentSecurity") = True
            drTree("ApplyParentAudit") = True
            dsFolderTemplate.Tables("FolderTemplate").Rows.Add(drTree)
            Me.trvFolder.FocusedNode.Expanded = True
            Me.trvFolder.BestFitVisibleOnly = True
            Me.trvFolder.BestFitColumns()
            ' Rows.Add appends the row, so the new node is the parent's last child and gets the
            ' focus for renaming.
            Me.trvFolder.SetFocusedNode(Me.trvFolder.FocusedNode.Nodes.LastNode)
            Me.trvFolder.OptionsBehavior.Editable = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub
#End Region

#Region " User Defined DataTables"
    ''' <summary>
    ''' Creates the FolderTemplate table and a DeletedRecord table with the same first seven
    ''' columns. Untyped columns default to String; the three ApplyParent columns are Boolean. This
    ''' must run before the other Generate methods, because each of them looks up FolderTemplate to
    ''' build its foreign key.
    ''' </summary>
    Private Sub GenerateFolTemplateTab()
        Try
            Dim dtNewTable, dtDeletedTable As DataTable
            'folder template table 
            dtNewTable = New DataTable
            dtNewTable.TableName = "FolderTemplate"
            dtNewTable.Columns.Add("Icon", Type.GetType("System.Object"))
            dtNewTable.Columns.Add("FolTemplateID")
            dtNewTable.Columns.Add("FolderName")
            dtNewTable.Columns.Add("FolParentID")
            dtNewTable.Columns.Add("FilePath")
            dtNewTable.Columns.Add("SubFolder")
            dtNewTable.Columns.Add("ApplyChange")
            dtNewTable.Columns.Add("ApplyParentProfile", Type.GetType("System.Boolean"))
            dtNewTable.Columns.Add("ApplyParentSecurity", Type.GetType("System.Boolean"))
            dtNewTable.Columns.Add("ApplyParentAudit", Type.GetType("System.Boolean"))
            ' Making FolTemplateID the primary key keeps folder IDs unique, and the child tables'
            ' foreign keys point at this column.
            Dim key(1) As DataColumn
            key(0) = dtNewTable.Columns("FolTemplateID")
            dtNewTable.PrimaryKey = key
            dsFolderTemplate.Tables.Add(dtNewTable)
            dtDeletedTable = New DataTable
            dtDeletedTable.TableName = "DeletedRecord"
            dtDeletedTable.Columns.Add("Icon")
            dtDeletedTable.Columns.Add("FolTemplateID")
            dtDeletedTable.Columns.Add("FolderName")
            dtDeletedTable.Columns.Add("FolParentID")
            dtDeletedTable.Columns.Add("FilePath")
            dtDeletedTable.Columns.Add("SubFolder")
            dtDeletedTable.Columns.Add("ApplyChange")
            dsFolderTemplate.Tables.Add(dtDeletedTable)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Creates ProfileTemplate, which links a folder to its profiles and marks the default one. The
    ''' cascading constraint removes a folder's profile rows when the folder row is deleted, and
    ''' carries over any change to the folder ID.
    ''' </summary>
    Private Sub GenerateProfileTab()
        Try
            Dim dtNewTable As DataTable
            'profile template table 
            dtNewTable = New DataTable
            dtNewTable.TableName = "ProfileTemplate"
            dtNewTable.Columns.Add("FolTemplateID")
            dtNewTable.Columns.Add("PROFTEMPID")
            dtNewTable.Columns.Add("PROFILEID")
            dtNewTable.Columns.Add("DEFAULTPROFILE")
            dsFolderTemplate.Tables.Add(dtNewTable)
            Dim fkprofile As ForeignKeyConstraint
            fkprofile = New ForeignKeyConstraint("FK_ProfileTemplate", dsFolderTemplate.Tables("FolderTemplate").Columns("FolTemplateID"), _
                                                  dsFolderTemplate.Tables("ProfileTemplate").Columns("FolTemplateID"))

            fkprofile.DeleteRule = Rule.Cascade
            fkprofile.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("ProfileTemplate").Constraints.Add(fkprofile)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Creates PropertyTable, which holds the index property values saved for a folder under one
    ''' profile. Deleting the folder row removes them through the cascade.
    ''' </summary>
    Private Sub GeneratePropertyTab()
        Try
            Dim dtNewTable As DataTable
            Dim fkFolFileProp As ForeignKeyConstraint
            dtNewTable = New DataTable
            dtNewTable.TableName = "PropertyTable"
            dtNewTable.Columns.Add("FolderFileID")
            dtNewTable.Columns.Add("PROPERTYID")
            dtNewTable.Columns.Add("PROPERTYVALUE")
            dtNewTable.Columns.Add("PROFILEID")
            dtNewTable.Columns.Add("PROPERTYNAME")
            dtNewTable.Columns.Add("DATATYPE")
            dtNewTable.Columns.Add("REQUIREDFIELD", Type.GetType("System.Boolean"))
            dsFolderTemplate.Tables.Add(dtNewTable)
            'constraint to delete value for folder/folder when folder/file template deleted


            fkFolFileProp = New ForeignKeyConstraint("FK_PropertyTemplate", dsFolderTemplate.Tables("FolderTemplate").Columns("FolTemplateID"), _
                                                            dsFolderTemplate.Tables("PropertyTable").Columns("FolderFileID"))
            fkFolFileProp.DeleteRule = Rule.Cascade
            fkFolFileProp.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("PropertyTable").Constraints.Add(fkFolFileProp)


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Creates SecurityTable, with one row per user and folder. Urights holds the joined rights
    ''' string that SaveSecurityData builds.
    ''' </summary>
    Private Sub GenerateSecurityTab()
        Try
            Dim dtNewTable As DataTable
            Dim fkfolSecurity As ForeignKeyConstraint
            dtNewTable = New DataTable
            dtNewTable.TableName = "SecurityTable"
            dtNewTable.Columns.Add("FolderFileID")
            dtNewTable.Columns.Add("SecurityID")
            dtNewTable.Columns.Add("UserID")
            dtNewTable.Columns.Add("Urights")
            dsFolderTemplate.Tables.Add(dtNewTable)
            'relation
            fkfolSecurity = New ForeignKeyConstraint("FK_SecurityTemplate", dsFolderTemplate.Tables("FolderTemplate").Columns("FolTemplateID"), _
                                                     dsFolderTemplate.Tables("SecurityTable").Columns("FolderFileID"))
            fkfolSecurity.DeleteRule = Rule.Cascade
            fkfolSecurity.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("SecurityTable").Constraints.Add(fkfolSecurity)


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Creates AuditTable, with at most one row per folder as SaveAuditData writes it. It holds the
    ''' audit flags and whether subfolders inherit them.
    ''' </summary>
    Private Sub GenerateAuditTrailTab()
        Try
            Dim dtNewTable As DataTable
            Dim fkfolAudit As ForeignKeyConstraint
            dtNewTable = New DataTable
            dtNewTable.TableName = "AuditTable"
            dtNewTable.Columns.Add("FolderFileID")
            dtNewTable.Columns.Add("AUDITTEMPID")
            dtNewTable.Columns.Add("AUDITFLG")
            dtNewTable.Columns.Add("AUDITINHERIT")
            dsFolderTemplate.Tables.Add(dtNewTable)
            fkfolAudit = New ForeignKeyConstraint("FK_AuditTable", dsFolderTemplate.Tables("FolderTemplate").Columns("FolTemplateID"), _
                                                   dsFolderTemplate.Tables("AuditTable").Columns("FolderFileID"))
            fkfolAudit.DeleteRule = Rule.Cascade
            fkfolAudit.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("AuditTable").Constraints.Add(fkfolAudit)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Creates CustomiseTable for the column-chooser settings of each folder. The foreign key links
    ''' it on FolTemplateID, not on FolderFileID as the other child tables do.
    ''' </summary>
    Private Sub generateCustomiseTab()

        Try

            Dim dtNewTable As DataTable
            Dim fkfolColumns As ForeignKeyConstraint
            dtNewTable = New DataTable
            dtNewTable.TableName = "CustomiseTable"
            dtNewTable.Columns.Add("FolTemplateID")
            dtNewTable.Columns.Add("propertyid")
            dtNewTable.Columns.Add("OrderId")
            dtNewTable.Columns.Add("USERID")
            dtNewTable.Columns.Add("File Attributes")
            dsFolderTemplate.Tables.Add(dtNewTable)
            'relation
            fkfolColumns = New ForeignKeyConstraint("FK_CustomiseTable", dsFolderTemplate.Tables("FolderTemplate").Columns("FolTemplateID"), _
                                                    dsFolderTemplate.Tables("CustomiseTable").Columns("FolTemplateID"))
            fkfolColumns.DeleteRule = Rule.Cascade
            fkfolColumns.UpdateRule = Rule.Cascade
            dsFolderTemplate.Tables("CustomiseTable").Constraints.Add(fkfolColumns)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' The order matters: FolderTemplate must exist before any table whose foreign key refers to
    ''' it.
    ''' </summary>
    Private Sub SetUserDefineTables()
        Try
            GenerateFolTemplateTab()
            GenerateProfileTab()
            GeneratePropertyTab()
            GenerateSecurityTab()
            GenerateAuditTrailTab()
            generateCustomiseTab()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Save Folder Template"
    ''' <summary>
    ''' Saves the settings of the folder in strFolderID. A known name such as "PROFILE" or "INDEX"
    ''' saves only that section; any other name saves all five. The match ignores case because of
    ''' ToUpper. The parent flags are always written afterwards. The property, security and audit
    ''' savers rethrow errors, so a failure there returns False. Errors in the profile and
    ''' folder-flag savers are handled inside them, so the result stays True.
    ''' </summary>
    Private Function SaveFocusNodeData(ByVal ModName As String) As Boolean
        Try

            Select Case ModName.ToUpper
                Case "PROFILE"
                    SaveProfileData()
                Case "INDEX"
                    SavePropertyData()
                Case "SECURITY"
                    SaveSecurityData()
                Case "COLUMNS"
                    SaveColoumnChooser()
                Case "AUDIT"
                    SaveAuditData()
                Case Else
                    SaveProfileData()
                    SavePropertyData()
                    SaveSecurityData()
                    SaveAuditData()
                    SaveColoumnChooser()
            End Select
            SaveFolderTemplate()
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies the three option groups onto the folder row: index 0 stores True (inherit from
    ''' parent), and any other index stores False. If no row matches strFolderID, nothing changes.
    ''' </summary>
    Private Sub SaveFolderTemplate()
        Try
            Dim dRows() As DataRow
            dRows = dsFolderTemplate.Tables("FolderTemplate").Select("FolTemplateID ='" & strFolderID & "'")
            If dRows.Length <> 0 Then
                If rdoProfileOption.SelectedIndex = 0 Then
                    dRows(0).Item("ApplyParentProfile") = True
                Else
                    dRows(0).Item("ApplyParentProfile") = False
                End If
                If rdoSecurityOption.SelectedIndex = 0 Then
                    dRows(0).Item("ApplyParentSecurity") = True
                Else
                    dRows(0).Item("ApplyParentSecurity") = False
                End If
                If rdoAuditOption.SelectedIndex = 0 Then
                    dRows(0).Item("ApplyParentAudit") = True
                Else
                    dRows(0).Item("ApplyParentAudit") = False
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds this folder's ProfileTemplate rows. The old rows are deleted first, and new ones
    ''' are added only when a template tag is set or the option is not "apply parent". Only grid
    ''' rows with "Add" checked are written. The template ID goes into the row only for option index
    ''' 2 with a tag present; otherwise it is null.
    ''' </summary>
    Private Function SaveProfileData() As Boolean
        Try
            Dim dRows() As DataRow
            Dim i As Integer
            dRows = dsFolderTemplate.Tables("ProfileTemplate").Select("FolTemplateID = '" & strFolderID & "'")
            If dRows.Count > 0 Then
                ' Deleting from the last index down. A deleted row is no longer returned by
                ' Select, so a later save for the same folder will not find it again.
                For i = dRows.Count - 1 To 0 Step -1
                    dRows(i).Delete()
                Next
            End If

            If pbxDeletePT.Tag IsNot Nothing Or rdoProfileOption.SelectedIndex <> 0 Then
                For j As Integer = 0 To Me.gvProfile.RowCount - 1
                    Dim drProfiletemplate As DataRow
                    If gvProfile.GetRowCellValue(j, gvProfile.Columns("Add")) = True Then
                        drProfiletemplate = dsFolderTemplate.Tables("ProfileTemplate").NewRow
                        ' Columns are set by position: 0 is FolTemplateID, 1 is PROFTEMPID, 2 is
                        ' PROFILEID, 3 is DEFAULTPROFILE.
                        drProfiletemplate(0) = strFolderID
                        If rdoProfileOption.SelectedIndex = 2 Then
                            If pbxDeletePT.Tag IsNot Nothing Then
                                drProfiletemplate(1) = pbxDeletePT.Tag
                            Else
                                drProfiletemplate(1) = DBNull.Value
                            End If
                        Else
                            drProfiletemplate(1) = DBNull.Value
                        End If
                        drProfiletemplate(2) = Me.gvProfile.GetRowCellValue(j, gvProfile.Columns("ProfileID"))
                        drProfiletemplate(3) = Me.gvProfile.GetRowCellValue(j, Me.gvProfile.Columns("Default"))
                        dsFolderTemplate.Tables("ProfileTemplate").Rows.Add(drProfiletemplate)
                    End If

                Next j


            End If


            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces this folder's property values with the rows in the profile-properties grid. Every
    ''' row is stamped with that control's current ProfileId. An empty or null value is stored as
    ''' null. Values whose DATATYPE is "DATE" (in any case) are converted with String_to_Date; all
    ''' others are copied as they are.
    ''' </summary>
    Private Sub SavePropertyData()
        Try
            Dim dRows() As DataRow
            Dim dtProfile As DataTable
            Dim i As Integer
            dRows = dsFolderTemplate.Tables("PropertyTable").Select("FolderFileID = '" & strFolderID & "'")
            If dRows.Count > 0 Then
                For i = dRows.Count - 1 To 0 Step -1
                    dRows(i).Delete()
                Next
            End If
            ' AcceptChanges makes the deletions final, so deleted rows leave the table and the new
            ' rows do not show as pending additions.
            dsFolderTemplate.Tables("PropertyTable").AcceptChanges()
            dtProfile = ProfileProperties1.gdProfile.DataSource
            For j As Integer = 0 To dtProfile.Rows.Count - 1
                Dim Drproperty As DataRow = dsFolderTemplate.Tables("PropertyTable").NewRow
                Drproperty("FolderFileID") = strFolderID
                Drproperty("PROPERTYID") = dtProfile.Rows(j).Item("PROPERTYID")
                If dtProfile.Rows(j).Item("PROPERTYVALUE") Is DBNull.Value OrElse dtProfile.Rows(j).Item("PROPERTYVALUE") = "" Then
                    Drproperty("PROPERTYVALUE") = DBNull.Value
                Else
                    If dtProfile.Rows(j).Item("DATATYPE").ToString.ToUpper = "DATE" Then
                        Drproperty("PROPERTYVALUE") = String_to_Date(dtProfile.Rows(j).Item("PROPERTYVALUE"))
                    Else
                        Drproperty("PROPERTYVALUE") = dtProfile.Rows(j).Item("PROPERTYVALUE")

                    End If
                End If
                Drproperty("PROFILEID") = ProfileProperties1.ProfileId
                Drproperty("PROPERTYNAME") = dtProfile.Rows(j).Item("PROPERTYNAME")
                Drproperty("REQUIREDFIELD") = dtProfile.Rows(j).Item("REQUIREDFIELD")
                Drproperty("DATATYPE") = dtProfile.Rows(j).Item("DATATYPE")
                dsFolderTemplate.Tables("PropertyTable").Rows.Add(Drproperty)
            Next
            dsFolderTemplate.Tables("PropertyTable").AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds this folder's security rows, one per user row in the rights grid, under the same
    ''' tag-or-option condition used for profiles. The template ID goes in only for option index 2
    ''' with a tag present.
    ''' </summary>
    Private Sub SaveSecurityData()

        Try
            Dim dRows() As DataRow
            Dim i As Integer
            dRows = dsFolderTemplate.Tables("SecurityTable").Select("FolderFileID ='" & strFolderID.ToString & "'")
            If dRows.Count > 0 Then
                For i = dRows.Count - 1 To 0 Step -1
                    dRows(i).Delete()
                Next
            End If

            If pbxDeleteST.Tag IsNot Nothing Or rdoSecurityOption.SelectedIndex <> 0 Then
                Dim workrights As String
                For j As Integer = 0 To Me.gvRight.RowCount - 1
                    Dim drSecurity As DataRow = dsFolderTemplate.Tables("SecurityTable").NewRow
                    If rdoSecurityOption.SelectedIndex = 2 Then
                        If pbxDeleteST.Tag IsNot Nothing Then
                            drSecurity(1) = pbxDeleteST.Tag
                        Else
                            drSecurity(1) = DBNull.Value
                        End If
                    Else
                        drSecurity(1) = DBNull.Value
                    End If

                    drSecurity(0) = strFolderID
                    ' Column 2 of SecurityTable is UserID, taken from the grid's GUID column.
                    drSecurity(2) = gvRight.GetRowCellValue(j, "GUID").ToString
                    workrights = ""

                    ' Rights are the grid cells from column index 2 onward joined in order. For
                    ' example, cells "1", "0" and "1" give "101", so the grid's column order
                    ' defines the meaning of each position.
                    For iRight As Integer = 2 To gvRight.Columns.Count - 1
                        workrights = workrights + gvRight.GetRowCellValue(j, gvRight.Columns(iRight))
                    Next

                    drSecurity(3) = workrights
                    dsFolderTemplate.Tables("SecurityTable").Rows.Add(drSecurity)

                Next j
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes at most one audit row for this folder, after removing any old ones. The row holds the
    ''' template ID (only for option index 2 with a tag), the flags from getAuditflags, and whether
    ''' subfolders inherit the settings.
    ''' </summary>
    Private Sub SaveAuditData()

        Try
            Dim dRows() As DataRow
            Dim i As Integer
            dRows = dsFolderTemplate.Tables("AuditTable").Select("FolderFileID ='" & strFolderID.ToString & "'")
            If dRows.Count > 0 AndAlso dRows.Count > 0 Then
                For i = dRows.Count - 1 To 0 Step -1
                    dRows(i).Delete()
                Next
            End If

            If pbxDeleteAT.Tag IsNot Nothing Or rdoAuditOption.SelectedIndex <> 0 Then
                Dim drAudit As DataRow = dsFolderTemplate.Tables("AuditTable").NewRow
                drAudit("FolderFileID") = strFolderID
                If rdoAuditOption.SelectedIndex = 2 Then
                    If pbxDeleteAT.Tag IsNot Nothing Then
                        drAudit("AUDITTEMPID") = pbxDeleteAT.Tag
                    Else
                        drAudit("AUDITTEMPID") = DBNull.Value
                    End If
                Else
                    drAudit("AUDITTEMPID") = DBNull.Value
                End If
                drAudit("AUDITFLG") = getAuditflags()
                drAudit("AUDITINHERIT") = chkSubsettings.Checked
                dsFolderTemplate.Tables("AuditTable").Rows.Add(drAudit)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub
#End Region
End Class
End Namespace
