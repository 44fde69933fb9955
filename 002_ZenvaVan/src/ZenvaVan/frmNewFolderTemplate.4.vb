' Builds and loads the data behind a folder-template editing form, passing everything through the
' shared objDB helper and the form-level datasets dsAssgProp, dsDefProp and dsFolderTemplate.
' AddDefCol splits the eight fixed file-attribute columns into those already assigned to a folder
' and those still available, and binds the available ones to a grid. ShowTemplateList and
' Fill_FolderTemplateMaster fill the template lookups and header fields, and SetAllDatainEditMode
' loads per-folder profile, property, security, audit and column data for edit mode. GetChildNode
' assigns tree icons recursively, and the blnFillTemplate flag decides whether checkbox changes
' mark the focused tree node as changed.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Columns
Imports System.IO
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.Data.SqlClient
Imports AxVSPDFEditorX
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Add DefaultCols"
    ''' <summary>
    ''' Reads the property settings of folder strFileFolderID and sorts the eight fixed IDs DC0001
    ''' to DC0008 into two lists. IDs the folder already uses are added to dsAssgProp.Tables(0) as
    ''' (id, caption, order) rows in ORDERID order. The remaining IDs are added to dsDefProp
    ''' "DefCol" as (id, caption) rows, and that table is bound to gdDefCol. For example, if the
    ''' folder has DC0002 and DC0005, the assigned list gets Size and Pages and DefCol gets the
    ''' other six captions.
    ''' </summary>
    Private Sub AddDefCol()
        Dim oRow As DataRow
        Try
            Dim dtProp As New DataTable
            Dim dtCstmProp As New DataTable
            ' Single quotes in the folder ID are doubled to keep the literal intact. Under SQL
            ' Server SUBSTRING rules, a start of 0 with length 3 returns only the first two
            ' characters. So an ID such as 'PR0005' yields 'PR' and is excluded, as are IDs
            ' starting with 'TH'. Rows come back sorted by ORDERID, so assigned columns are added
            ' in display order.
            dtProp = objDB.cmdDataTable("Select FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID  FROM FOLDERSETTING WHERE FOLDERSETTING.FOLDERID ='" & Replace(strFileFolderID, "'", "''") & "' and  (substring(FOLDERSETTING.PROPERTYID, 0,3)) <> 'PR' and  (substring(FOLDERSETTING.PROPERTYID ,0,3)) <> 'TH' ORDER BY FOLDERSETTING.ORDERID ")

            For index As Integer = 0 To dtProp.Rows.Count - 1
                ' Each DC ID maps to a fixed caption. The same ID-to-caption mapping appears in
                ' the DefCol fill below and in the CASE expression in SetAllDatainEditMode, so a
                ' caption change must be made in all three places to stay consistent.
                Select Case dtProp.Rows(index).Item("propertyid")
                    Case "DC0001"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Description"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0002"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Size"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0003"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Version"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0004"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Out By"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0005"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Pages"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0006"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Modified Date"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0007"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Created Date"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                    Case "DC0008"
                        oRow = dsAssgProp.Tables(0).NewRow
                        oRow.Item(0) = dtProp.Rows(index).Item("PROPERTYID")
                        oRow.Item(1) = "Accessed Date"
                        oRow.Item(2) = dtProp.Rows(index).Item("ORDERID")
                End Select
                ' oRow stays Nothing until the first DC match, so no row is added for non-matching
                ' IDs that appear before any match.
                If Not oRow Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(oRow)
                End If
            Next
            dtProp.Dispose()
            ' Second pass: for each of the eight IDs in ascending order, a linear scan of
            ' dsAssgProp.Tables(0) sets blnColExist when the ID is found. The scan covers every
            ' row in that table, including any rows that were there before this call, because the
            ' table is not cleared here.
            For IntCol As Short = 1 To 8
                Dim blnColExist As Boolean = False
                Select Case IntCol
                    Case 1
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0001" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0002" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0003" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0004" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0005" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 6
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0006" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0007" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For index As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(index).Item("propertyid").ToString = "DC0008" Then
                                blnColExist = True
                                Exit For
                            End If
                        Next
                End Select
                ' Only IDs not found in the assigned list are offered in DefCol, and they are
                ' added in ID order DC0001 to DC0008 whatever their folder order. Continue For
                ' simply moves on to the next IntCol.
                If blnColExist = False Then
                    Select Case IntCol
                        Case 1
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0001"
                            oRow.Item(1) = "Description"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 2
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0002"
                            oRow.Item(1) = "Size"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 3
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0003"
                            oRow.Item(1) = "Version"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 4
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0004"
                            oRow.Item(1) = "Out By"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 5
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0005"
                            oRow.Item(1) = "Pages"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 6
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0006"
                            oRow.Item(1) = "Modified Date"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 7
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0007"
                            oRow.Item(1) = "Created Date"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                        Case 8
                            oRow = dsDefProp.Tables("DefCol").NewRow
                            oRow.Item(0) = "DC0008"
                            oRow.Item(1) = "Accessed Date"
                            dsDefProp.Tables("DefCol").Rows.Add(oRow)
                            Continue For
                    End Select
                End If

            Next
            ' Existing columns are cleared before rebinding so the grid rebuilds its columns from
            ' the DefCol schema. The guard avoids indexing when no columns were generated. Column
            ' 0 holds the ID and is hidden, and column 1 shows the caption at width 500.
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DefCol")
            If gvDefCol.Columns.Count > 0 Then
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
            End If
        Catch ex As Exception
            ' Same error pattern as the rest of the form: the full exception is always written to
            ' the log and shown in a message box only when show_error is set. The sub then returns
            ' without rethrowing.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Control Properties Coloumchooser Event"
    ''' <summary>
    ''' Refreshes the column chooser on every toggle. Only in Edit mode, and only while
    ''' blnFillTemplate is False (so not while template data is being filled in), it sets the
    ''' focused folder node's ApplyChange column to True. With no focused node, nothing is marked.
    ''' </summary>
    Private Sub ChkPropertyDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        Coloumnchooser()
        If strFormMode = "Edit" And blnFillTemplate = False Then
            If trvFolder.FocusedNode Is Nothing Then
                Exit Sub
            End If
            trvFolder.FocusedNode.Item("ApplyChange") = True
        End If
    End Sub
#End Region

#Region "Show Template List"
    ''' <summary>
    ''' Rebinds one of three lookups to the user templates of one type: "Profile" uses TEMPTYPE PF,
    ''' "Security" uses SE and "Audit" uses AT. Each lookup gets the columns TEMPLATEID (hidden,
    ''' used as the value), TEMPNAME (displayed) and Description. Its popup is then opened and
    ''' focused. Any other strProfileType changes no lookup and only runs the Finally block.
    ''' </summary>
    Private Sub ShowTemplateList(ByVal strProfileType As String)
        Dim dsDocProfiles As DataSet = New DataSet
        Try
            Select Case strProfileType
                Case "Profile"
                    dsDocProfiles = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'PF' and  USERTEMPLATE = 1")
                    lkupProfieTemplate.Properties.Columns.Clear()
                    ' EditValue is cleared before the new data source is set, so a selection from
                    ' an earlier call does not stay selected against the reloaded list.
                    lkupProfieTemplate.EditValue = ""
                    lkupProfieTemplate.Properties.DataSource = dsDocProfiles.Tables(0)
                    ' Columns are added by position from the query result, so the SELECT column
                    ' order (ID, name, description) must match the captions and the Visible flag
                    ' set just below.
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(0).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(1).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(2).ToString))
                    lkupProfieTemplate.Properties.DisplayMember = dsDocProfiles.Tables(0).Columns(1).ToString
                    lkupProfieTemplate.Properties.ValueMember = dsDocProfiles.Tables(0).Columns(0).ToString
                    lkupProfieTemplate.Properties.Columns(0).Caption = "ID"
                    lkupProfieTemplate.Properties.Columns(1).Caption = "Profile"
                    lkupProfieTemplate.Properties.Columns(0).Visible = False
                    ' The row returned for the empty display value is discarded, so this call
                    ' leaves the lookup unchanged.
                    lkupProfieTemplate.Properties.GetDataSourceRowByDisplayValue(lkupProfieTemplate.EditValue)
                    ' The lookup is sent behind sibling controls, made visible, and its popup
                    ' opened and focused so the user can pick a template right away.
                    lkupProfieTemplate.SendToBack()
                    lkupProfieTemplate.Visible = True
                    lkupProfieTemplate.ShowPopup()
                    lkupProfieTemplate.Focus()
                ' Same sequence as the profile branch, but filtered to security templates (SE) and
                ' bound to lkupSecurityTemplate.
                Case "Security"
                    dsDocProfiles = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'SE' and  USERTEMPLATE = 1")
                    lkupSecurityTemplate.Properties.Columns.Clear()
                    lkupSecurityTemplate.EditValue = ""
                    lkupSecurityTemplate.Properties.DataSource = dsDocProfiles.Tables(0)
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(0).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(1).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(2).ToString))
                    lkupSecurityTemplate.Properties.DisplayMember = dsDocProfiles.Tables(0).Columns(1).ToString
                    lkupSecurityTemplate.Properties.ValueMember = dsDocProfiles.Tables(0).Columns(0).ToString
                    lkupSecurityTemplate.Properties.Columns(0).Caption = "ID"
                    lkupSecurityTemplate.Properties.Columns(1).Caption = "Security"
                    lkupSecurityTemplate.Properties.Columns(0).Visible = False
                    lkupSecurityTemplate.Properties.GetDataSourceRowByDisplayValue(lkupSecurityTemplate.EditValue)
                    lkupSecurityTemplate.SendToBack()
                    lkupSecurityTemplate.Visible = True
                    lkupSecurityTemplate.ShowPopup()
                    lkupSecurityTemplate.Focus()
                ' Same sequence again for audit templates (AT), bound to lkupAuditTemplate.
                Case "Audit"
                    dsDocProfiles = objDB.cmdDataset("Select TEMPLATEID,TEMPNAME,TEMPDESC as Description  from TEMPLATEMASTER WHERE TEMPTYPE = 'AT' and  USERTEMPLATE = 1")
                    lkupAuditTemplate.Properties.Columns.Clear()
                    lkupAuditTemplate.EditValue = ""
                    lkupAuditTemplate.Properties.DataSource = dsDocProfiles.Tables(0)
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(0).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(1).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsDocProfiles.Tables(0).Columns(2).ToString))
                    lkupAuditTemplate.Properties.DisplayMember = dsDocProfiles.Tables(0).Columns(1).ToString
                    lkupAuditTemplate.Properties.ValueMember = dsDocProfiles.Tables(0).Columns(0).ToString
                    lkupAuditTemplate.Properties.Columns(0).Caption = "ID"
                    lkupAuditTemplate.Properties.Columns(1).Caption = "Audit"
                    lkupAuditTemplate.Properties.Columns(0).Visible = False
                    lkupAuditTemplate.Properties.GetDataSourceRowByDisplayValue(lkupAuditTemplate.EditValue)
                    lkupAuditTemplate.SendToBack()
                    lkupAuditTemplate.Visible = True
                    lkupAuditTemplate.ShowPopup()
                    lkupAuditTemplate.Focus()
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The Finally block runs on success, failure or an unmatched type. It disposes the
            ' dataset and resets blnFillTemplate to False, which lets
            ' ChkPropertyDisplay_CheckedChanged mark nodes again.
            dsDocProfiles.Dispose()
            blnFillTemplate = False
        End Try
    End Sub
#End Region

#Region "Fill Template Name"

    ''' <summary>
    ''' Loads the header of template TemplateID from FOLDERTEMPLATEMASTER into the name, description
    ''' and edit-flag controls. Each control's Tag also keeps the loaded value alongside its
    ''' editable state. If no row matches, the controls keep whatever they already held.
    ''' </summary>
    Private Sub Fill_FolderTemplateMaster()
        Try
            Dim dtFolderTemplate As DataTable
            dtFolderTemplate = objDB.cmdDataTable("Select TEMPLATENAME,TEMPDESCRIPTION,ALLOWEDIT from FOLDERTEMPLATEMASTER WHERE TEMPLATEID ='" & Replace(TemplateID, "'", "''") & "'")
            If dtFolderTemplate.Rows.Count > 0 Then
                txtTemplate.Text = dtFolderTemplate.Rows(0).Item("TEMPLATENAME")
                txtTemplate.Tag = dtFolderTemplate.Rows(0).Item("TEMPLATENAME")
                txtDesc.Text = dtFolderTemplate.Rows(0).Item("TEMPDESCRIPTION")
                txtDesc.Tag = dtFolderTemplate.Rows(0).Item("TEMPDESCRIPTION")
                ' The box is checked only when ALLOWEDIT equals "T", and any other value leaves it
                ' unchecked. Tag keeps the raw flag value rather than the Boolean.
                chkPreventEdit.Checked = IIf(dtFolderTemplate.Rows(0).Item("ALLOWEDIT") = "T", True, False)
                chkPreventEdit.Tag = dtFolderTemplate.Rows(0).Item("ALLOWEDIT")
            End If
            dtFolderTemplate.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Set All Data Collection in edit mode"

    ''' <summary>
    ''' For each row of the "FolderTemplate" table, runs up to five queries keyed by its
    ''' FolTemplateID and loads the results into named tables of dsFolderTemplate. Profile, security
    ''' and audit data load only when the folder does not inherit that setting from its parent (its
    ''' ApplyParent column is False). Property values and column settings load for every folder. If
    ''' the FolderTemplate table has no rows, nothing is queried.
    ''' </summary>
    Private Sub SetAllDatainEditMode()
        Dim i As Integer
        Try
            If dsFolderTemplate.Tables("FolderTemplate").Rows.Count > 0 Then
                For i = 0 To dsFolderTemplate.Tables("FolderTemplate").Rows.Count - 1
                    If dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("ApplyParentProfile") = False Then
                        ' Joins the folder to PROFILETEMPLATE on its PROFILEID, giving the profile
                        ' template ID, profile ID and default-profile flag. The result goes into
                        ' the "ProfileTemplate" table.
                        objDB.cmdDataset("Select FOLDERTEMPLATESTRUCTURE.FILEFOLDERID AS FolTemplateID,PROFTEMPID,PROFILETEMPLATE.PROFILEID,DEFAULTPROFILE FROM FOLDERTEMPLATESTRUCTURE,PROFILETEMPLATE WHERE FOLDERTEMPLATESTRUCTURE.PROFILEID = PROFILETEMPLATE.PROFTEMPID AND FOLDERTEMPLATESTRUCTURE.FILEFOLDERID ='" & Replace(dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("FolTemplateID").ToString, "'", "''") & "'", dsFolderTemplate, "ProfileTemplate")
                    End If
                    ' Four-way join: FOLDERTEMPLATEPROPERTIES supplies the folder's property
                    ' values, PROFILEPROPERTIES limits them to properties of the value's profile
                    ' and supplies the required flag, and PROPERTIES supplies name and data type.
                    ' The property ID must match in both PROFILEPROPERTIES and
                    ' FOLDERTEMPLATEPROPERTIES.
                    objDB.cmdDataset("Select FS.FILEFOLDERID AS FolderFileID,P.PROPERTYID AS PropertyID, PROPERTYVALUE AS PropertyValue, FP.PROFILEID ,P.PROPERTYNAME,P.DATATYPE, PP.REQUIREDFIELD FROM FOLDERTEMPLATESTRUCTURE FS INNER JOIN FOLDERTEMPLATEPROPERTIES FP ON  FS.FILEFOLDERID = FP.FILEFOLDERID INNER JOIN PROFILEPROPERTIES PP ON PP.PROFILEID=FP.PROFILEID INNER JOIN PROPERTIES P ON P.PROPERTYID=PP.PROPERTYID AND P.PROPERTYID=FP.PROPERTYID WHERE FS.FILEFOLDERID =  '" & Replace(dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("FolTemplateID").ToString, "'", "''") & "'", dsFolderTemplate, "PropertyTable")
                    If dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("ApplyParentSecurity") = False Then
                        ' One row per user and rights entry of the folder's security template,
                        ' loaded into "SecurityTable".
                        objDB.cmdDataset("Select FOLDERTEMPLATESTRUCTURE.FILEFOLDERID AS FolderFileID,FOLDERTEMPLATESTRUCTURE.SECURITYID AS SecurityID,USERID AS UserID,URIGHTS AS Urights FROM FOLDERTEMPLATESTRUCTURE,SECURITYTEMPLATE WHERE FOLDERTEMPLATESTRUCTURE.SECURITYID = SECURITYTEMPLATE.SECURITYID AND FOLDERTEMPLATESTRUCTURE.FILEFOLDERID ='" & Replace(dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("FolTemplateID").ToString, "'", "''") & "'", dsFolderTemplate, "SecurityTable")
                    End If

                    If dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("ApplyParentAudit") = False Then
                        ' The folder's audit template ID and its audit flag, loaded into
                        ' "AuditTable".
                        objDB.cmdDataset("Select FOLDERTEMPLATESTRUCTURE.FILEFOLDERID AS FolderFileID,FOLDERTEMPLATESTRUCTURE.AUDITID as AUDITTEMPID,AUDITFLG  FROM FOLDERTEMPLATESTRUCTURE,AUDITTEMPLATE WHERE FOLDERTEMPLATESTRUCTURE.AUDITID = AUDITTEMPLATE.AUDITTEMPID AND FOLDERTEMPLATESTRUCTURE.FILEFOLDERID ='" & Replace(dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("FolTemplateID").ToString, "'", "''") & "'", dsFolderTemplate, "AuditTable")
                    End If
                    Dim col As String
                    ' The CASE maps DC0001 to DC0008 to the same captions used in AddDefCol, and
                    ' any other ID takes its name from PROPERTIES. The left outer join keeps rows
                    ' whose property is missing from PROPERTIES, and those rows show a NULL
                    ' caption. The result column is named 'File Attributes'.
                    col = "Select f.FOLDERID AS FolTemplateID,f.PROPERTYID AS propertyid ,f.ORDERID AS OrderId,f.USERID, case f.PROPERTYID when 'DC0001' then 'Description' when 'DC0002' then 'Size' when 'DC0003' then 'Version'when 'DC0004' then 'Out By' when 'DC0005' then 'Pages'when 'DC0006' then 'Modified Date'when 'DC0007' then 'Created Date'when 'DC0008' then 'Accessed Date'else p.propertyname end 'File Attributes' FROM FOLDERTEMPLATESETTING f left outer join properties p on p.propertyid =f.propertyid where f.FOLDERID = '" & Replace(dsFolderTemplate.Tables("FolderTemplate").Rows(i).Item("FolTemplateID").ToString, "'", "''") & "' "
                    objDB.cmdDataset(col, dsFolderTemplate, "CustomiseTable")
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
#End Region

#Region "Get Childnode"

    ''' <summary>
    ''' Walks the tree depth-first and sets both the normal and selected image of every node. IDs
    ''' starting with "TD" get image 0, and all other nodes get the index GetIconIDX returns for the
    ''' extension of FolderName. For example, "report.pdf" passes ".pdf", and a name with no
    ''' extension passes an empty string.
    ''' </summary>
    Private Sub GetChildNode(ByRef currentNode As TreeListNodes)
        Try
            Dim i, intRoot As Integer
            For i = 0 To currentNode.Count - 1
                If currentNode(i).Item("FolTemplateID").ToString.StartsWith("TD") Then
                    intRoot = 0
                Else
                    intRoot = GetIconIDX(System.IO.Path.GetExtension(currentNode(i).Item("FolderName")))
                End If
                currentNode(i).ImageIndex = intRoot
                currentNode(i).SelectImageIndex = intRoot
                ' Recursion stops when a node's Nodes collection is empty, because the loop then
                ' runs zero times.
                GetChildNode(currentNode(i).Nodes)
            Next i
        Catch ex As Exception
            ' Each recursive call has its own Try, so an exception inside one child's subtree
            ' stops only that call. The parent's loop then continues with the next sibling.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Exit Sub
        End Try

    End Sub
#End Region

End Class
End Namespace
