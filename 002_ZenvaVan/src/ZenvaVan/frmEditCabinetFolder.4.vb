' Loads the properties dialog for one or more selected files or folders, and totals their size on
' a background thread. The load handler fills the labels and the profile, security and audit tabs.
' For each of the security and audit groups, it reads the template record and the user's rights,
' then picks inherited, custom or named template. FolderSize walks the selection, and
' InnerFolderSize recurses through subfolders. Both add to the shared fields totalSize, fleCount
' and fldCount, and push the running totals to DisplaySize through Invoke. Cancel sets
' blnStopFileSizeThread, which each of these methods checks before it does more work.
Option Strict Off

Imports GalbeRio.ModMain

Imports System.Security.Cryptography
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.Threading
Imports System.IO


Namespace ZenvaVan
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Events"

    ''' <summary>
    ''' blnCheckRqrdFld starts false and becomes true only when the user holds SETAVAILABLEPROFILE.
    ''' The Finally block reads it after every change flag has been reset, so a required-field check
    ''' can still turn Apply back on.
    ''' </summary>
    Private Sub frmEditCabinetFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim blnCheckRqrdFld As Boolean = False
        Try
            LoadApplicationIcon(Me)
            lblFileFol.Text = ""
            lblCkOut.Text = ""
            lblbyte.Text = ""
            lblCrt.Text = ""
            lblOCRStatusVal.Text = ""
            Me.Text = drObj.Item("Name").ToString & " - Properties"
            RefreshEmailAlertFlags()

            ' Size queries use their own objDBSize connection, so the background thread never
            ' issues commands through objDB while the UI thread uses it.
            objDBSize = New clsSQLDBOperation(connectionStringSize)
            sizeThread = New Thread(AddressOf dw)
            ' As a background thread, it does not keep the process alive once the form and the
            ' application close.
            sizeThread.IsBackground = True
            sizeThread.Start()

            ' The multi-item path needs all three conditions: more than one grid row selected, the
            ' dialog opened from the grid, and the call not coming from the bottom panel.
            If objMain.gvActiveView.SelectedRowsCount > 1 AndAlso blnClickOnGrid AndAlso CallFromBottomPanel = False Then
                Call FormLoadMultiple()
            Else
                ' The ID prefix picks the load mode. Any prefix other than "FD" or "FL" skips
                ' FormLoad, but FillProperty and the rest still run.
                Select Case strFileFolderID.Substring(0, 2)
                    Case "FD"
                        Call FormLoad(FileFolderType.Folder)
                    Case "FL"
                        Call FormLoad(FileFolderType.File)
                End Select

                Call FillProperty()
                Call CreateSectionTable()
                Call CreateTableSecurity()
                Dim ObjTID As Object
                Dim blnUserTemp As Boolean

                ' Single quotes are doubled so the ID stays inside the SQL literal. A result of
                ' "-1" is treated as "not a user template"; any other value goes through CBool.
                ObjTID = objDB.cmdExecuteScalar("select USERTEMPLATE FROM TEMPLATEMASTER WHERE TEMPLATEID ='" & Replace(SecurityTid, "'", "''") & "'")
                If ObjTID = "-1" Then
                    blnUserTemp = False
                Else
                    blnUserTemp = CBool(ObjTID)
                End If
                ' The option group has three states: index 2 is a named user template (the group
                ' is hidden and its settings are disabled), index 0 inherits when the ID equals
                ' the parent's, and index 1 is a custom setting.
                If blnUserTemp = True Then

                    ' blnShowLookUp is false only while SelectedIndex is being set to 2, and is
                    ' restored straight after.
                    blnShowLookUp = False
                    rdoSecurityOption.SelectedIndex = 2
                    blnShowLookUp = True
                    pbxDeleteST.Tag = SecurityTid
                    pbxDeleteST.Text = CStr(objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & Replace(SecurityTid, "'", "''") & "'"))

                    pbxDeleteST.Visible = True
                    lblSTTitle.Visible = True
                    pbxDeleteST.Visible = True
                    rdoSecurityOption.Visible = False
                    EnableDisableSetting(False)

                    Call FillGridRight()
                Else
                    If SecurityTid = ParentSecTID Then
                        rdoSecurityOption.SelectedIndex = 0
                        pbxDeleteST.Tag = SecurityTid
                        lblSTTitle.Visible = False
                        pbxDeleteST.Visible = False

                        pbxDeleteST.Visible = False
                        rdoSecurityOption.Visible = True


                    Else
                        rdoSecurityOption.SelectedIndex = 1
                        pbxDeleteST.Tag = SecurityTid
                        Call FillGridRight()
                        EnableDisableSetting(True)
                    End If

                End If
                'audit 
                ObjTID = objDB.cmdExecuteScalar("select USERTEMPLATE FROM TEMPLATEMASTER WHERE TEMPLATEID ='" & Replace(AuditTid, "'", "''") & "'")
                ' The audit group uses the same three-way choice. In the inherited case, Tag holds
                ' ParentAuditTID; a custom audit setting leaves Tag as Nothing.
                If ObjTID = "-1" Then
                    blnUserTemp = False
                Else
                    blnUserTemp = CBool(ObjTID)
                End If
                If blnUserTemp = True Then

                    blnShowLookUp = False
                    rdoAuditOption.SelectedIndex = 2
                    blnShowLookUp = True
                    rdoAuditOption.Visible = False
                    pbxDeleteAT.Tag = AuditTid
                    pbxDeleteAT.Text = CStr(objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & Replace(AuditTid, "'", "''") & "'"))

                    pbxDeleteAT.Visible = True
                    lblATTitle.Visible = True

                    pbxDeleteAT.Visible = True

                    ' The type test is an exact match, so only controls whose type is exactly
                    ' CheckEdit or PanelControl are disabled; other children of pnlAuditSetting
                    ' keep their state.
                    Dim ctrl As New Control
                    For Each ctrl In pnlAuditSetting.Controls
                        If (ctrl.GetType = GetType(DevExpress.XtraEditors.CheckEdit) Or ctrl.GetType = GetType(DevExpress.XtraEditors.PanelControl)) = True Then
                            ctrl.Enabled = False
                        End If
                    Next

                Else

                    If AuditTid = ParentAuditTID Then
                        rdoAuditOption.SelectedIndex = 0
                        pbxDeleteAT.Tag = ParentAuditTID
                        lblATTitle.Visible = False
                        pbxDeleteAT.Visible = False

                        pbxDeleteAT.Visible = False
                        rdoAuditOption.Visible = True

                        Dim ctrl As New Control
                        For Each ctrl In pnlAuditSetting.Controls
                            If (ctrl.GetType = GetType(DevExpress.XtraEditors.CheckEdit) Or ctrl.GetType = GetType(DevExpress.XtraEditors.PanelControl)) = True Then
                                ctrl.Enabled = False
                            End If
                        Next

                    Else
                        rdoAuditOption.SelectedIndex = 1
                        pbxDeleteAT.Tag = Nothing
                    End If
                End If
                ' These run after both templates are resolved, so they see the final audit and
                ' security choices.
                Call SetAuditSettings()
                Call SetEmailAlertSettings()
                Call SetColoumnChooser()

                'For Security Right
                If Not (FileFolderRight(SecurityTid, strOwnID, RIGHT.CHANGESECURITY)) Then

                    ' Without CHANGESECURITY, the whole security tab is locked, including the
                    ' template delete box and the subsetting checkbox.
                    Call EnableDisableSetting(False)
                    pbxDeleteST.Enabled = False
                    chkSubsettingSecurity.Enabled = False
                    rdoSecurityOption.Enabled = False
                Else
                    rdoSecurityOption.Enabled = True
                    blnRight = True
                    pbxDeleteST.Enabled = True

                End If
                ' The Then branch is empty. Only holding this right sets blnCheckRqrdFld.
                If Not (FileFolderRight(SecurityTid, strOwnID, RIGHT.SETAVAILABLEPROFILE)) Then


                Else
                    'Display Asrteris to required field (if any)
                    blnCheckRqrdFld = True
                End If

                ' Both ownership hyperlinks are disabled unless CHANGEOWNER is held. Holding it
                ' sets blnOwnerChange instead.
                If FileFolderRight(SecurityTid, strOwnID, RIGHT.CHANGEOWNER) Then
                    blnOwnerChange = True
                Else
                    HypChangeOwner.Enabled = False
                    HypChangeOwnership.Enabled = False
                End If

                If Not (FileFolderRight(SecurityTid, strOwnID, RIGHT.CREATEVERSION)) Then
                    grpSectionAssign.Enabled = False
                Else
                End If

            End If
            ' When blnfolder is false, the first choice (inherit from parent) is disabled in all
            ' three option groups.
            If blnfolder = False Then
                rdoProfileOption.Properties.Items(0).Enabled = False
                rdoSecurityOption.Properties.Items(0).Enabled = False
                rdoAuditOption.Properties.Items(0).Enabled = False
            End If
            ' Disable property pnl TEMP Mgt page
            If objDB.cmdExecuteScalar("Select count(*)  from TEMPLATEMASTER WHERE TEMPTYPE = 'PF' and  USERTEMPLATE = 1") <= 0 Then
                ' The "user template" choice (item 2) is offered only if at least one user
                ' template of the matching type exists: PF for profile, SE for security, AT for
                ' audit.
                rdoProfileOption.Properties.Items(2).Enabled = False
            End If
            If objDB.cmdExecuteScalar("Select count(*)  from TEMPLATEMASTER WHERE TEMPTYPE = 'SE' and  USERTEMPLATE = 1") <= 0 Then
                rdoSecurityOption.Properties.Items(2).Enabled = False
            End If
            If objDB.cmdExecuteScalar("Select count(*)  from TEMPLATEMASTER WHERE TEMPTYPE = 'AT' and  USERTEMPLATE = 1") <= 0 Then
                rdoAuditOption.Properties.Items(2).Enabled = False
            End If

            ' For a shortcut, tabs 1 through 7 are disabled and the version field shows the link
            ' target. GetPath's result is split on ">" and the second piece is used; for example
            ' "A>B>C" gives "B". A result with no ">" throws, and the catch below logs it.
            If System.IO.Path.GetExtension(drObj("Name")).ToUpper = ".LNK" Then
                Dim ctrl As New Control
                For i As Short = 1 To 7
                    For Each ctrl In tabctrlNew.TabPages(i).Controls
                        ctrl.Enabled = False
                    Next
                Next
                lblVersion.Text = "Target:"
                lblVersion.Tag = "1"
                txtVer.Properties.ReadOnly = True
                strPath = GetPath(drObj("LinkTo"), "N").Split(">")
                txtVer.Text = "Docsvault\" & strPath(1)
                txtDescr.Properties.ReadOnly = True
            End If

            ' With several items selected, tabs 0 through 3 are disabled and marked with image
            ' index 1.
            If IsMultiple = True Then
                For i As Short = 0 To 3
                    tabctrlNew.TabPages(i).ImageIndex = 1
                    For Each ctrl As Control In tabctrlNew.TabPages(i).Controls
                        ctrl.Enabled = False
                    Next
                Next i
            End If
            tabctrlNew.TabPages(0).Focus()
            txtName.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            ' This runs even when loading fails, so the dialog opens with every change flag cleared
            ' and Apply disabled, unless a required profile field is empty. Any change made by the load code itself is not kept as
            ' pending.
            blnGeneral = False
            blnProfile = False
            blnProperty = False
            blnSecurity = False
            blnAudittrail = False
            blnColoumnChoser = False
            blnAssgineSecChange = False
            blnEmailAlertSettingCheck = False
            blnSecRadioChange = False
            blnSectionChange = False

            CmdApply.Enabled = False
            If blnCheckRqrdFld Then Call RqrdFld_Present()
            lblLoc.ToolTip = lblLoc.Text

            AppyZenvaVan4()
        End Try
    End Sub
    ''' <summary>
    ''' Scans the profile grid. Column 3 equal to "1" marks a required field, and column 1 holds its
    ''' value. At the first required row with an empty value, it enables Apply and sets blnProfile,
    ''' so the dialog opens with a pending profile change. Rows after that row are not checked.
    ''' </summary>
    Private Sub RqrdFld_Present()
        Dim i As Integer
        Try
            i = 0
            For i = 0 To gvProfile.RowCount - 1
                If Convert.ToString(gvProfile.GetRowCellValue(i, gvProfile.Columns(3))) = "1" = True Then
                    If Trim(gvProfile.GetRowCellValue(i, gvProfile.Columns(1))) = "" Or Trim(gvProfile.GetRowCellValue(i, gvProfile.Columns(1))) = Nothing Or Trim(gvProfile.GetRowCellValue(i, gvProfile.Columns(1))) Is DBNull.Value Then
                        CmdApply.Enabled = True

                        blnProfile = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Ignores its size argument and reformats the number already in lblbyte in place. For example,
    ''' "2097152" becomes "2 MB". Values of 1024 or less are also shown in KB, so "512" becomes "0.5
    ''' KB".
    ''' </summary>
    Public Function DisplaySizeold(ByVal size As Long)
        Try

            If CLng(lblbyte.Text) > 1073741824 Then
                lblbyte.Text = Math.Round(CLng(IIf((lblbyte.Text.Trim) = "", 0, lblbyte.Text.Trim)) / 1073741824, 2) & " GB"
            ElseIf CLng(lblbyte.Text) > 1048576 Then
                lblbyte.Text = Math.Round(CLng(IIf((lblbyte.Text.Trim) = "", 0, lblbyte.Text.Trim)) / 1048576, 2) & " MB"
            ElseIf CLng(lblbyte.Text) > 1024 Then
                lblbyte.Text = Math.Round(CLng(IIf((lblbyte.Text.Trim) = "", 0, lblbyte.Text.Trim)) / 1024, 2) & " KB"
            Else
                lblbyte.Text = Math.Round(CLng(IIf((lblbyte.Text.Trim) = "", 0, lblbyte.Text.Trim)) / 1024, 2) & " KB"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Runs on the UI thread through Invoke from the size thread. Once the stop flag is set, it
    ''' returns without touching the labels. Examples: 1,572,864 gives "1.5 MB", 2048 gives "2 KB",
    ''' and 500 gives "0.49 KB".
    ''' </summary>
    Public Function DisplaySize(ByVal size As Long, ByVal fleCount As Long, ByVal fldCount As Long)
        Try
            If blnStopFileSizeThread Then Exit Function

            If size > 1073741824 Then
                lblbyte.Text = Math.Round(size / 1073741824, 2) & " GB"
            ElseIf size > 1048576 Then
                lblbyte.Text = Math.Round(size / 1048576, 2) & " MB"
            ElseIf size > 1024 Then
                lblbyte.Text = Math.Round(size / 1024, 2) & " KB"
            Else
                lblbyte.Text = Math.Round(size / 1024, 2) & " KB"
            End If
            lblFileFol.Text = fleCount & " files, " & fldCount & " folders"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds the list of items to measure from one of three sources. From the bottom panel, it
    ''' uses the single drObj ID. From the grid, it uses the selected row handles. Otherwise, it
    ''' uses the focused tree node's Tag, or its Path when the Tag is "DR".
    ''' </summary>
    Public Function FolderSize()
        Try
            Call SetThreadSkin()
            Dim selRw As Array
            Dim validFileFolId As String
            If CallFromBottomPanel Then
                Dim ids() As String = {drObj.Item("ID").ToString}
                selRw = ids
            ElseIf blnClickOnGrid = True Then
                selRw = objMain.gvActiveView.GetSelectedRows()
            Else
                Dim dummy() As String = {IIf(objMain.trvExplorer.FocusedNode.Tag.trim = "DR", objMain.trvExplorer.FocusedNode("Path"), objMain.trvExplorer.FocusedNode.Tag)}
                selRw = dummy
            End If

            ' The stop flag is checked before each selected item, so Cancel ends the walk between
            ' items.
            For i As Integer = 0 To selRw.Length - 1
                If blnStopFileSizeThread Then Exit Function
                ' Grid entries are row handles, so the ID is read from the row. An ID of "DR" is
                ' replaced by the row's Path.
                If blnClickOnGrid And CallFromBottomPanel = False Then
                    If objMain.gvActiveView.GetRowCellValue(selRw(i), "ID").ToString = "DR" Then
                        validFileFolId = objMain.gvActiveView.GetRowCellValue(selRw(i), "Path")
                    Else
                        validFileFolId = objMain.gvActiveView.GetRowCellValue(selRw(i), "ID")
                    End If
                Else
                    validFileFolId = CStr(selRw(i))
                End If

                ' An "FL" item adds its own Size and counts as one file. Anything else is treated
                ' as a folder. blnFirstFolder is set so that InnerFolderSize adds that folder's
                ' own totals exactly once.
                Select Case validFileFolId.Substring(0, 2)
                    Case "FL"
                        If CallFromBottomPanel Then
                            totalSize = totalSize + drObj.Item("Size")
                        Else
                            totalSize = totalSize + objMain.gvActiveView.GetRowCellValue(selRw(i), "Size")
                        End If
                        fleCount = fleCount + 1
                        ' Invoke blocks until DisplaySize has run on the UI thread, so the labels
                        ' always show the totals reached so far.
                        Invoke(display, totalSize, fleCount, fldCount)
                    Case Else
                        blnFirstFolder = True
                        InnerFolderSize(validFileFolId)
                End Select
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Recursive walk. On the first call for a selected folder, it adds that folder's FILESIZE and
    ''' FILECOUNT and clears blnFirstFolder; the folder itself is counted only when IsMultiple. Each
    ''' direct subfolder from GET_SUBFOLDERS adds one to fldCount, adds its own totals, and is then
    ''' recursed into. The flag is already false by then, so the subfolder's totals are not added
    ''' twice.
    ''' </summary>
    Public Function InnerFolderSize(ByVal folderId As String)
        Try
            If blnStopFileSizeThread Then Exit Function

            ' dsFile is a shared field that each recursive call replaces. The For Each below still
            ' walks the rows it read at the start, because the loop expression is evaluated once.
            dsFile = New DataSet
            Dim coll As New ArrayList, vals As New ArrayList
            Dim dt As DataTable
            coll.Clear()
            vals.Clear()
            coll.Add("FID")
            vals.Add(folderId)

            dsFile = objDBSize.storeProcedureDataset("GET_SUBFOLDERS", coll, vals, "FOLDERS")
            If blnFirstFolder = True Then
                If blnStopFileSizeThread Then Exit Function
                dt = objDBSize.cmdDataTable("SELECT * FROM DBO.[GET_FOLDERSIZE_FILECOUNT] ('" & Replace(folderId, "'", "''") & "')")
                If IsMultiple Then fldCount = fldCount + 1
                blnFirstFolder = False
                ' Assumes the function returns at least one row; an empty result throws, and the
                ' catch logs it.
                totalSize = totalSize + dt.Rows(0).Item("FILESIZE")
                fleCount = fleCount + dt.Rows(0).Item("FILECOUNT")
                Invoke(display, totalSize, fleCount, fldCount)
            End If
            If dsFile.Tables("FOLDERS").Rows.Count > 0 Then
                For Each r As DataRow In dsFile.Tables("FOLDERS").Rows
                    If blnStopFileSizeThread Then Exit Function
                    fldCount = fldCount + 1
                    dt = objDBSize.cmdDataTable("SELECT * FROM DBO.[GET_FOLDERSIZE_FILECOUNT] ('" & Replace(r.Item("FOLDERID").ToString, "'", "''") & "')")
                    totalSize = totalSize + dt.Rows(0).Item("FILESIZE")
                    fleCount = fleCount + dt.Rows(0).Item("FILECOUNT")
                    Invoke(display, totalSize, fleCount, fldCount)

                    InnerFolderSize(r.Item("FOLDERID"))
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function


    ''' <summary>
    ''' The stop flag is set before closing, so the size thread and any pending DisplaySize call
    ''' stop at their next check instead of updating a closed form.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        blnStopFileSizeThread = True
        Me.Close()
    End Sub
#End Region
End Class
End Namespace
