' Saves a folder template edited in this form: it checks the focused folder node and the template
' name, then writes the template master record, every pending folder row and, in Edit mode, any
' deletions, all inside one database transaction. Each record goes to a stored procedure as
' parallel ArrayLists of field names, values, codes, SQL types and lengths, built in matching
' order. IDs the database returns in Add mode, and for new rows in Edit mode, are written back
' into the in-memory FolderTemplate table, and child rows are re-pointed at them. The form mode,
' template ID, apply-to-all flag and dataset are shared state, read and updated here.
#Region "Imports"
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Data.DataTableExtensions
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports DevExpress.XtraPrinting
#End Region

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Save Data"

    ''' <summary>
    ''' Runs the checks first (duplicate sibling folder name, empty or duplicate template name, then
    ''' SaveFocusNodeData). Each failed check returns before BeginTran, so no rollback is needed.
    ''' Everything from BeginTran on either commits as a whole or is rolled back in the Catch block.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' These lists are filled in lockstep. Every field appends one entry to each of the name,
        ' value, code, type and length lists, so index n describes the same parameter in all five.
        ' VArrOutput receives values returned by the procedure.
        Dim VArrFields, VArrValues, VArrTypes, VArrLen, VArrCrypt, VArrOutput As ArrayList
        Dim VEncrypt As Short
        Dim VBlnEncrypt As Boolean
        Dim mtnFolder As TreeListNode
        Dim iCount As Integer
        Dim rowCount As Integer
        Dim fntTemplateMsgBox As frmTemplateMsgBox
        Dim dtrRow As DataRow()
        Try

            ' The duplicate test compares the focused node with its own siblings only, so the same
            ' folder name may appear under different parents.
            mtnFolder = trvFolder.FocusedNode

            '-------Duplicate Checking 31/01/2011.............
            iCount = 0
            ' Counts siblings of the focused node, itself included, whose name equals the focused
            ' node's own, ignoring case. The loop stops at the second match, since only a count
            ' above one matters.
            Dim siblingNodes As TreeListNodes = If(mtnFolder.ParentNode Is Nothing, trvFolder.Nodes, mtnFolder.ParentNode.Nodes)
            For n As Integer = 0 To siblingNodes.Count - 1
                If siblingNodes(n)("FolderName").ToString.ToLower = trvFolder.FocusedNode("FolderName").ToString.ToLower Then
                    iCount += 1
                    If iCount > 1 Then Exit For
                End If

            Next
            ' On a duplicate, the focused node's name is blanked and the tree is made editable
            ' again so the user can retype it. Nothing has been written to the database at this
            ' point.
            If iCount > 1 Then
                XtraMessageBox.Show(Message("A253"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                trvFolder.FocusedNode.SetValue("FolderName", "")
                trvFolder.OptionsBehavior.Editable = True
                Exit Sub
            End If

            ' The tree is locked before the name checks, so an early exit below leaves it
            ' read-only.
            trvFolder.OptionsBehavior.Editable = False
            ' The template name is required. In Add mode it must not match any existing
            ' TEMPLATENAME, and the comparison ignores case because both sides are upper-cased.
            If txtTemplate.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A222A"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                txtTemplate.Focus()
                Exit Sub
            ElseIf strFormMode = "Add" Then
                ' Single quotes in the name are doubled so the name can sit inside the SQL string
                ' literal. For example, O'Brien becomes O''BRIEN in the query.
                iCount = objDB.cmdExecuteScalar("Select count(*) from FOLDERTEMPLATEMASTER where upper(TEMPLATENAME) ='" & txtTemplate.Text.ToUpper.Replace("'", "''") & "'", False)
                If iCount > 0 Then
                    XtraMessageBox.Show(Me, Message("A215") & txtTemplate.Text & " " & Message("A24"), "Duplicate", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    txtTemplate.Focus()
                    Exit Sub
                End If

            ElseIf txtTemplate.Text.Trim.ToLower <> txtTemplate.Tag.ToString.ToLower Then
                ' In Edit mode the database is checked only when the trimmed name differs from the
                ' value held in the Tag, ignoring case. Keeping the same name therefore skips the
                ' duplicate query.
                iCount = objDB.cmdExecuteScalar("Select count(*) from FOLDERTEMPLATEMASTER where upper(TEMPLATENAME) ='" & txtTemplate.Text.ToUpper.Replace("'", "''") & "'", False)
                If iCount > 0 Then
                    XtraMessageBox.Show(Me, Message("A215") & txtTemplate.Text & " " & Message("A24"), "Duplicate", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    txtTemplate.Focus()
                    Exit Sub

                End If

            End If

            ' Called with an empty string before anything is saved. A False result cancels the
            ' save, and at this point no transaction has been opened.
            If SaveFocusNodeData("") = False Then
                Exit Sub
            End If
            VBlnEncrypt = False

            ' In Edit mode the user picks, through a dialog, whether changes spread to all
            ' folders. Only a Yes answer sets blnApplyAllFolder and reads the version checkbox
            ' into VBlnEncrypt, which is later passed to ApplytoAllFolderFile. Any other answer
            ' leaves VBlnEncrypt False.
            If strFormMode = "Edit" Then
                fntTemplateMsgBox = New frmTemplateMsgBox

                If fntTemplateMsgBox.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    blnApplyAllFolder = True
                    VBlnEncrypt = fntTemplateMsgBox.chkCreateVersion.Checked
                Else
                    blnApplyAllFolder = False
                End If
                fntTemplateMsgBox.Dispose()
            End If

            ' Opens the transaction that covers the master row, every folder row, the apply-to-all
            ' calls and the deletions. A failure in any of them reaches the Catch block, which
            ' rolls the whole set back.
            objDB.BeginTran()
            ' --------- Save Master Table..............
            If strFormMode = "Add" Then
                ' In Add mode the master record is sent through the same NEWFOLDERTEMPLATE
                ' procedure as the folder rows, with the same field list. Only the template name,
                ' description, user and edit flag have values; every folder-level field is DBNull.
                VArrFields = New ArrayList()
                VArrValues = New ArrayList()
                VArrCrypt = New ArrayList()
                VArrOutput = New ArrayList()
                VArrTypes = New ArrayList()
                VArrLen = New ArrayList()
                VArrFields.Add("INTID")
                VArrValues.Add(1)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Int)
                VArrLen.Add(1)

                ' TEMPID is sent as DBNull here. The ID the procedure returns becomes TemplateID,
                ' which every folder row then sends in this slot.
                VArrFields.Add("TEMPID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(3)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("TEMPNAME")
                VArrValues.Add(txtTemplate.Text)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(250)

                VArrFields.Add("TEMPDESC")
                VArrValues.Add(txtDesc.Text)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(250)
                VArrFields.Add("UID")
                VArrValues.Add(strUserId)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(6)

                VArrFields.Add("ALLOWEDIT")
                ' The checkbox's Boolean is passed for a one-character Char parameter. How it is
                ' converted depends on storeProcedureNonQuery.
                VArrValues.Add(chkPreventEdit.Checked)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(1)

                VArrFields.Add("FFID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(2)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("FFNAME")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.NVarChar)
                VArrLen.Add(250)

                VArrFields.Add("FHEAD")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("FPATH")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.NVarChar)
                VArrLen.Add(250)

                VArrFields.Add("PFID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(2)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("SEID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(2)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("ATID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(2)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("AUDITVALUE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("PRID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("PRVALUE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("FPFID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                VArrFields.Add("COLPRID")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("ORDERINDEX")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(250)

                VArrFields.Add("PROFILEVALUE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("DEFAULTVALUE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("RIGHTVALUE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)

                VArrFields.Add("USERVALUE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(1000)
                VArrFields.Add("FILECONTENT")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarBinary)
                ' The length entries are per-parameter sizes. For the master row FILECONTENT is
                ' DBNull, so the 50 set here describes no data.
                VArrLen.Add(50)
                VArrFields.Add("APPLYPARENTPROFILE")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Bit)
                VArrLen.Add(2)

                VArrFields.Add("APPLYPARENTSECURITY")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Bit)
                VArrLen.Add(2)
                VArrFields.Add("APPLYPARENTAUDIT")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Bit)
                VArrLen.Add(2)

                VArrFields.Add("AUDITINHERIT")
                VArrValues.Add(DBNull.Value)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Bit)
                VArrLen.Add(2)

                ' Output item 0 of this call is kept as TemplateID. The loop below depends on it
                ' being set before any folder row is saved in Add mode.
                objDB.storeProcedureNonQuery("NEWFOLDERTEMPLATE", VArrFields, VArrValues, VArrCrypt, VArrOutput, VArrTypes, VArrLen)
                TemplateID = VArrOutput.Item(0)
                VArrFields.Clear()
                VArrValues.Clear()
                VArrTypes.Clear()
                VArrLen.Clear()
                VArrCrypt.Clear()
            End If

            '------ Save FolderTemplate Table Data..............
            For rowCount = 0 To dsFolderTemplate.Tables("FolderTemplate").Rows.Count - 1
                ' In Add mode every FolderTemplate row is saved. In Edit mode only rows whose
                ' ApplyChange is True are saved, so the ApplyChange-False branches below run only
                ' in Add mode.
                If strFormMode = "Add" Or dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyChange") = True Then
                    VArrFields = New ArrayList()
                    VArrValues = New ArrayList()
                    VArrCrypt = New ArrayList()
                    VArrOutput = New ArrayList()
                    VArrTypes = New ArrayList()
                    VArrLen = New ArrayList()

                    VArrFields.Add("INTID")
                    ' In Edit mode INTID depends on the row's ID prefix. For example, "TDN4" gives
                    ' 1, "TD7" or "TF2" gives 2, and any other ID gives 1. Add mode always sends
                    ' 1.
                    If strFormMode = "Add" Then
                        VArrValues.Add(1)
                    Else

                        If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TD") Or dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TF") Then
                            If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TDN") Then
                                VArrValues.Add(1)
                            Else
                                VArrValues.Add(2)
                            End If
                        Else
                            VArrValues.Add(1)
                        End If


                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Int)
                    VArrLen.Add(1)

                    ' Every folder row is tied to the template through TemplateID. In Add mode
                    ' that is the value just returned for the master row.
                    VArrFields.Add("TEMPID")
                    VArrValues.Add(TemplateID)
                    VArrCrypt.Add(3)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    VArrFields.Add("TEMPNAME")
                    VArrValues.Add(txtTemplate.Text)
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(250)

                    VArrFields.Add("TEMPDESC")
                    VArrValues.Add(txtDesc.Text)
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(250)

                    VArrFields.Add("UID")
                    VArrValues.Add(strUserId)
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(6)

                    VArrFields.Add("ALLOWEDIT")
                    VArrValues.Add(chkPreventEdit.Checked)
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(1)

                    VArrFields.Add("FFID")
                    ' FFID follows the same prefix rule as INTID. "TD7" or "TF2" sends its own ID,
                    ' while "TDN4", other IDs and all Add-mode rows send DBNull. So FFID carries a
                    ' value exactly when INTID is 2.
                    If strFormMode = "Add" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TD") Or dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TF") Then
                            If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TDN") Then
                                VArrValues.Add(DBNull.Value)
                            Else
                                VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID"))
                            End If
                        Else
                            VArrValues.Add(DBNull.Value)
                        End If
                    End If
                    VArrCrypt.Add(3)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    VArrFields.Add("FFNAME")
                    VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolderName"))
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.NVarChar)
                    VArrLen.Add(250)

                    VArrFields.Add("FHEAD")
                    ' FHEAD carries the parent's current ID from the table. In Add mode, a child
                    ' sends the database-issued parent ID only if its parent row sits at a lower
                    ' index, because the remap after each call rewrites FolParentID only in rows
                    ' not yet processed.
                    VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolParentID"))
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    VArrFields.Add("FPATH")
                    ' A null or empty FilePath both become DBNull. The same test decides further
                    ' down whether file bytes are read.
                    If Not IsDBNull(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath")) AndAlso dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath") <> "" Then
                        VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath"))
                    Else
                        VArrValues.Add(DBNull.Value)
                    End If
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.NVarChar)
                    VArrLen.Add(250)

                    ' -----------Profile Table columns.................
                    dtrRow = dsFolderTemplate.Tables("ProfileTemplate").Select("FolTemplateID = '" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    ' PFID comes from the first ProfileTemplate row matching this folder. For a
                    ' changed row it is used only when the profile option's index is 2, and
                    ' otherwise DBNull. In the Add-only branch the first match's PROFTEMPID is
                    ' always used. No match gives DBNull.
                    VArrFields.Add("PFID")
                    If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyChange") = True Then
                        If rdoProfileOption.SelectedIndex = 2 Then
                            If dtrRow.Count > 0 Then
                                If IsDBNull(dtrRow(0)("PROFTEMPID")) Then
                                    VArrValues.Add(DBNull.Value)
                                Else
                                    VArrValues.Add(dtrRow(0)("PROFTEMPID"))
                                End If

                            Else
                                VArrValues.Add(DBNull.Value)
                            End If

                        Else
                            VArrValues.Add(DBNull.Value)
                        End If


                    Else
                        If dtrRow.Count > 0 Then
                            If IsDBNull(dtrRow(0)("PROFTEMPID")) Then
                                VArrValues.Add(DBNull.Value)
                            Else
                                VArrValues.Add(dtrRow(0)("PROFTEMPID"))
                            End If

                        Else
                            VArrValues.Add(DBNull.Value)
                        End If

                    End If

                    VArrCrypt.Add(3)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    '--------------SecurityTable Columns............
                    dtrRow = dsFolderTemplate.Tables("SecurityTable").Select("FolderFileID = '" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    ' SEID uses the same rule on SecurityTable, matched by FolderFileID. A changed
                    ' row sends SecurityID only when the security option's index is 2, while the
                    ' Add-only branch sends the first match's SecurityID.
                    VArrFields.Add("SEID")
                    If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyChange") = True Then
                        If rdoSecurityOption.SelectedIndex = 2 Then
                            If dtrRow.Count > 0 Then
                                If IsDBNull(dtrRow(0)("SecurityID")) Then
                                    VArrValues.Add(DBNull.Value)
                                Else
                                    VArrValues.Add(dtrRow(0)("SecurityID"))
                                End If
                            Else
                                VArrValues.Add(DBNull.Value)
                            End If

                        Else
                            VArrValues.Add(DBNull.Value)
                        End If

                    Else
                        If dtrRow.Count > 0 Then
                            If IsDBNull(dtrRow(0)("SecurityID")) Then
                                VArrValues.Add(DBNull.Value)
                            Else
                                VArrValues.Add(dtrRow(0)("SecurityID"))
                            End If
                        Else
                            VArrValues.Add(DBNull.Value)
                        End If

                    End If
                    VArrCrypt.Add(3)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    '-----------AuditTable Columns.................
                    VEncrypt = 0
                    dtrRow = dsFolderTemplate.Tables("AuditTable").Select("FolderFileID = '" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    ' ATID uses the same rule on AuditTable. A changed row sends AUDITTEMPID only
                    ' when the audit option's index is 2. The dtrRow found here is reused for
                    ' AUDITVALUE below.
                    VArrFields.Add("ATID")
                    If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyChange") = True Then
                        If rdoAuditOption.SelectedIndex = 2 Then
                            If dtrRow.Count > 0 Then
                                If IsDBNull(dtrRow(0)("AUDITTEMPID")) Then
                                    VArrValues.Add(DBNull.Value)
                                Else
                                    VArrValues.Add(dtrRow(0)("AUDITTEMPID"))
                                End If
                            Else
                                VArrValues.Add(DBNull.Value)
                            End If

                        Else
                            VArrValues.Add(DBNull.Value)
                        End If

                    Else
                        If dtrRow.Count > 0 Then
                            If IsDBNull(dtrRow(0)("AUDITTEMPID")) Then
                                VArrValues.Add(DBNull.Value)
                            Else
                                VArrValues.Add(dtrRow(0)("AUDITTEMPID"))
                            End If
                        Else
                            VArrValues.Add(DBNull.Value)
                        End If
                    End If

                    VArrCrypt.Add(3)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    VArrFields.Add("AUDITVALUE")
                    ' AUDITVALUE carries AUDITFLG only when the first audit row has no
                    ' AUDITTEMPID. In that case the flag's first character, parsed as a Short,
                    ' becomes VEncrypt. For example, an AUDITFLG starting with "1" gives 1, and a
                    ' non-digit first character throws and rolls back the save.
                    If dtrRow.Count > 0 Then
                        If IsDBNull(dtrRow(0)("AUDITTEMPID")) Then
                            VArrValues.Add(dtrRow(0)("AUDITFLG"))
                            VEncrypt = (CType(dtrRow(0)("AUDITFLG").ToString().Substring(0, 1), Short))
                        Else
                            VArrValues.Add(DBNull.Value)
                            VEncrypt = 0
                        End If

                    Else
                        ' With no audit row VEncrypt keeps the 0 it was given at the start of this
                        ' row's audit section.
                        VArrValues.Add(DBNull.Value)
                    End If
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(1000)

                    '----------PropertyTable Columns............
                    VArrFields.Add("PRID")
                    Dim VPropID As String = ""
                    Dim VPropValue As String = ""
                    dtrRow = dsFolderTemplate.Tables("PropertyTable").Select("FolderFileID = '" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    ' Property IDs and values are joined into two parallel comma-terminated lists
                    ' in the same row order. For example, rows (P1, a) and (P2, b) give "P1,P2,"
                    ' and "a,b,". Both lists are DBNull when no row matches.
                    For rightsRow As Integer = 0 To dtrRow.Count - 1
                        If VPropID = "" Then
                            VPropID = dtrRow(rightsRow)("PropertyID") & ","
                            VPropValue = dtrRow(rightsRow)("PropertyValue") & ","
                        Else
                            VPropID = VPropID & dtrRow(rightsRow)("PropertyID") & ","
                            VPropValue = VPropValue & dtrRow(rightsRow)("PropertyValue") & ","
                        End If
                    Next

                    If dtrRow.Count > 0 Then
                        VArrValues.Add(VPropID)
                    Else
                        VArrValues.Add(DBNull.Value)
                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(1000)

                    VArrFields.Add("PRVALUE")
                    If dtrRow.Count > 0 Then
                        VArrValues.Add(VPropValue)
                    Else
                        VArrValues.Add(DBNull.Value)
                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(1000)

                    ' FPFID takes PROFILEID from the first matching PropertyTable row only.
                    VArrFields.Add("FPFID")
                    If dtrRow.Count > 0 Then
                        VArrValues.Add(dtrRow(0)("PROFILEID"))
                    Else
                        VArrValues.Add(DBNull.Value)
                    End If


                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Char)
                    VArrLen.Add(10)

                    '--------------ColumnView Property Value............
                    Dim VPropIDColumn As String = ""
                    Dim VPropOrderId As String = ""

                    dtrRow = dsFolderTemplate.Tables("CustomiseTable").Select("FolTemplateID ='" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    ' Column-view settings from CustomiseTable are joined the same way. For
                    ' example, property ids c1 and c2 with orders 0 and 1 give "c1,c2," and
                    ' "0,1,". An empty list is sent as DBNull.
                    For rightsRow As Integer = 0 To dtrRow.Count - 1
                        If VPropIDColumn = "" Then
                            VPropIDColumn = dtrRow(rightsRow)("propertyid") & ","
                            VPropOrderId = dtrRow(rightsRow)("OrderId") & ","
                        Else
                            VPropIDColumn = VPropIDColumn & dtrRow(rightsRow)("propertyid") & ","
                            VPropOrderId = VPropOrderId & dtrRow(rightsRow)("OrderId") & ","
                        End If
                    Next
                    VArrFields.Add("COLPRID")
                    If VPropIDColumn = "" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        VArrValues.Add(VPropIDColumn)
                    End If


                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(1000)
                    VArrFields.Add("ORDERINDEX")
                    If VPropOrderId = "" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        VArrValues.Add(VPropOrderId)
                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(250)

                    '---------------------ProfileTable Columns............
                    Dim VProfileID As String
                    Dim VDefault As String
                    dtrRow = dsFolderTemplate.Tables("ProfileTemplate").Select("FolTemplateID ='" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    If dtrRow.Count > 0 Then

                        ' Profiles are joined without a trailing comma, with DEFAULTPROFILE mapped
                        ' to 1 or 0 in the same order. For example, profiles X (default), Y and Z
                        ' give "X,Y,Z" and "1,0,0". No match gives empty strings, which are sent
                        ' as DBNull.
                        For rowProf As Integer = 0 To dtrRow.Count - 1
                            If rowProf = 0 Then
                                VProfileID = dtrRow(rowProf)("PROFILEID")
                                If dtrRow(rowProf)("DEFAULTPROFILE") = True Then
                                    VDefault = "1"
                                Else
                                    VDefault = "0"
                                End If
                            Else
                                If dtrRow(rowProf)("DEFAULTPROFILE") = True Then
                                    VDefault = VDefault & ",1"
                                Else
                                    VDefault = VDefault & ",0"
                                End If
                                VProfileID = VProfileID & "," & dtrRow(rowProf)("PROFILEID")
                            End If
                        Next
                    Else
                        VProfileID = ""
                        VDefault = ""
                    End If

                    VArrFields.Add("PROFILEVALUE")
                    If VProfileID = "" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        VArrValues.Add(VProfileID)

                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(1000)
                    VArrFields.Add("DEFAULTVALUE")
                    If VDefault = "" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        VArrValues.Add(VDefault)
                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(1000)

                    Dim VSecurity As String = ""
                    Dim VUID As String = ""
                    dtrRow = dsFolderTemplate.Tables("SecurityTable").Select("FolderFileID ='" & dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") & "'")
                    If dtrRow.Count > 0 Then

                        ' Rows whose UserID is "UR00" are left out of both lists. Each remaining
                        ' row adds its rights and user ID with a trailing comma, for example
                        ' "R1,R2," and "U1,U2,".
                        For rowSec = 0 To dtrRow.Count - 1
                            If dtrRow(rowSec)("UserID") <> "UR00" Then
                                If VSecurity = "" Then
                                    VSecurity = dtrRow(rowSec)("Urights") & ","
                                    VUID = dtrRow(rowSec)("UserID") & ","
                                Else
                                    VSecurity = VSecurity & dtrRow(rowSec)("Urights") & ","
                                    VUID = VUID & dtrRow(rowSec)("UserID") & ","
                                End If
                            End If
                        Next
                    Else
                        VSecurity = ""
                        VUID = ""
                    End If
                    VArrFields.Add("RIGHTVALUE")
                    If VSecurity = "" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        VArrValues.Add(VSecurity)

                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    ' The parameter size is the string length plus one. For example, "R1,R2," has
                    ' length 6 and gives 7, and an empty list gives 1 alongside its DBNull value.
                    VArrLen.Add(VSecurity.Length + 1)
                    VArrFields.Add("USERVALUE")
                    If VUID = "" Then
                        VArrValues.Add(DBNull.Value)
                    Else
                        VArrValues.Add(VUID)
                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarChar)
                    VArrLen.Add(VUID.Length + 1)

                    Dim CONTENTBLOB() As Byte
                    VArrFields.Add("FILECONTENT")
                    ' When a file path is set, the whole file is read into a byte array and sent
                    ' as FILECONTENT. A missing or locked file throws, and the Catch block then
                    ' rolls back every row saved so far.
                    If Not IsDBNull(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath")) AndAlso Not dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath") = "" Then
                        Dim FTI As New System.IO.FileInfo(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath"))
                        Dim NumBytes As Long = FTI.Length
                        Using FStream As New System.IO.FileStream(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FilePath"), FileMode.Open)
                            Using BReader As New System.IO.BinaryReader(FStream)
                                CONTENTBLOB = BReader.ReadBytes(NumBytes)
                            End Using
                        End Using

                        VArrValues.Add(CONTENTBLOB)
                    Else
                        VArrValues.Add(DBNull.Value)
                    End If

                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.VarBinary)

                    ' The VarBinary size is the number of bytes read. The 0 branch applies only
                    ' while CONTENTBLOB is still Nothing.
                    If CONTENTBLOB Is Nothing Then
                        VArrLen.Add(0)
                    Else
                        VArrLen.Add(CONTENTBLOB.Length)
                    End If

                    VArrFields.Add("APPLYPARENTPROFILE")
                    VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyParentProfile"))
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Bit)
                    VArrLen.Add(2)

                    VArrFields.Add("APPLYPARENTSECURITY")
                    VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyParentSecurity"))
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Bit)
                    VArrLen.Add(2)

                    VArrFields.Add("APPLYPARENTAUDIT")
                    VArrValues.Add(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("ApplyParentAudit"))
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Bit)
                    VArrLen.Add(2)

                    VArrFields.Add("AUDITINHERIT")
                    ' AUDITINHERIT carries the flag derived above from AUDITFLG, sent as a Bit.
                    VArrValues.Add(VEncrypt)
                    VArrCrypt.Add(1)
                    VArrTypes.Add(SqlDbType.Bit)
                    VArrLen.Add(2)

                    ' Output item 1 of this call is the ID the database issued for this folder
                    ' row. It is used just below in Add mode and for "TDN" rows.
                    objDB.storeProcedureNonQuery("NEWFOLDERTEMPLATE", VArrFields, VArrValues, VArrCrypt, VArrOutput, VArrTypes, VArrLen)

                    ' In Add mode the row's temporary ID is replaced by the returned one, and
                    ' every row whose FolParentID held the old ID is re-pointed. This is what lets
                    ' later child rows send the real parent ID in FHEAD.
                    If strFormMode = "Add" Then

                        Dim oldFolID As String = dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID")
                        dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") = VArrOutput.Item(1)
                        Dim childRow As DataRow()
                        childRow = dsFolderTemplate.Tables("FolderTemplate").Select("FolParentID ='" & oldFolID & "'")
                        If childRow.Count > 0 Then
                            For i As Integer = 0 To childRow.Count - 1
                                childRow(i)("FolParentID") = VArrOutput.Item(1)
                            Next

                        End If
                        ' AcceptChanges marks the remapped rows as unchanged in the DataTable. It
                        ' does not affect the database transaction.
                        dsFolderTemplate.Tables("FolderTemplate").AcceptChanges()
                    Else
                        ' In Edit mode, only "TDN" rows get the same ID remap as Add mode. "TD" or
                        ' "TF" rows keep their ID, and other rows are saved without any follow-up.
                        If dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TDN") Then
                            Dim oldFolID As String = dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID")
                            dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID") = VArrOutput.Item(1)
                            Dim childRow As DataRow()
                            childRow = dsFolderTemplate.Tables("FolderTemplate").Select("FolParentID ='" & oldFolID & "'")
                            If childRow.Count > 0 Then
                                For i As Integer = 0 To childRow.Count - 1
                                    childRow(i)("FolParentID") = VArrOutput.Item(1)
                                Next

                            End If
                            dsFolderTemplate.Tables("FolderTemplate").AcceptChanges()
                            ' For a newly added row the data row itself is passed along with its
                            ' new ID. The existing-row case below passes Nothing instead.
                            If blnApplyAllFolder Then
                                ApplytoAllFolderFile(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID"), dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount), VBlnEncrypt)
                            End If
                        ElseIf dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TD") Or dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID").ToString().StartsWith("TF") Then
                            ' Existing "TD" or "TF" rows are spread to all folders only when the
                            ' user chose Yes in the Edit dialog.
                            If blnApplyAllFolder Then
                                ApplytoAllFolderFile(dsFolderTemplate.Tables("FolderTemplate").Rows(rowCount)("FolTemplateID"), Nothing, VBlnEncrypt)
                            End If
                        End If
                    End If
                    ' Emptying the lists keeps no values over into the next row, which allocates
                    ' new lists anyway.
                    VArrFields.Clear()
                    VArrValues.Clear()
                    VArrTypes.Clear()
                    VArrLen.Clear()
                    VArrCrypt.Clear()
                End If
            Next rowCount
            '------End Save FolderTemplate Table..............

            If strFormMode = "Edit" Then

                ' ---------Save Master Table.............
                VArrFields = New ArrayList()
                ' In Edit mode the master record is updated after the folder rows, through
                ' NEWFOLDERTEMPLATE_MASTER. It sends the trimmed name and description, the edit
                ' flag and the existing TemplateID as TID.
                VArrValues = New ArrayList()
                VArrCrypt = New ArrayList()
                VArrOutput = New ArrayList()
                VArrTypes = New ArrayList()
                VArrLen = New ArrayList()

                VArrFields.Add("INTID")
                ' INTID is fixed at 2 for this call. UID below is sent as DBNull, so the user ID
                ' is not passed on the master update.
                VArrValues.Add(2)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Int)
                VArrLen.Add(1)

                VArrFields.Add("TNAME")
                VArrValues.Add(txtTemplate.Text.Trim)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(250)

                VArrFields.Add("TDESC")
                VArrValues.Add(txtDesc.Text.Trim)

                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.VarChar)
                VArrLen.Add(250)
                VArrFields.Add("UID")
                VArrValues.Add(DBNull.Value)

                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(6)

                VArrFields.Add("ALLOWEDIT")
                VArrValues.Add(chkPreventEdit.Checked)
                VArrCrypt.Add(1)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(1)

                VArrFields.Add("TID")
                VArrValues.Add(TemplateID)
                VArrCrypt.Add(3)
                VArrTypes.Add(SqlDbType.Char)
                VArrLen.Add(10)

                objDB.storeProcedureNonQuery("NEWFOLDERTEMPLATE_MASTER", VArrFields, VArrValues, VArrCrypt, VArrOutput, VArrTypes, VArrLen)
                VArrFields.Clear()
                VArrValues.Clear()
                VArrTypes.Clear()
                VArrLen.Clear()
                VArrCrypt.Clear()

                ' Each row in DeletedRecord is removed through its own procedure call.
                ' APPLYSUBFOLDER is "1" or "0" depending on the apply-to-all choice made in the
                ' Edit dialog.
                For rowCount = 0 To dsFolderTemplate.Tables("DeletedRecord").Rows.Count - 1
                    VArrFields = New ArrayList()
                    VArrValues = New ArrayList()
                    VArrFields.Add("TEMPLATEOBJID")
                    VArrValues.Add(dsFolderTemplate.Tables("DeletedRecord").Rows(rowCount)("FolTemplateID"))
                    VArrFields.Add("APPLYSUBFOLDER")
                    If blnApplyAllFolder Then
                        VArrValues.Add("1")
                    Else
                        VArrValues.Add("0")
                    End If
                    ' This overload takes only names and values, so no types, lengths or codes are
                    ' supplied for these two parameters.
                    objDB.storeProcedureNonQuery("DELETEFOLDERTEMPLATESTRUCTURE", VArrFields, VArrValues)
                    VArrFields.Clear()
                    VArrValues.Clear()
                Next

            End If
            ' The commit happens only after every master, folder, apply-to-all and delete call has
            ' succeeded.
            objDB.CommitTran()
            ' Setting DialogResult to OK is how a caller showing this form modally learns that the
            ' save completed.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ' Any exception after BeginTran is logged and the whole transaction is rolled back.
            ' The full exception text is shown to the user only when show_error is True.
            WriteLog(ex.ToString)
            objDB.RollbackTran()
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

End Class

End Namespace
