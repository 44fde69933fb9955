' Shows a grid of users with a check-box owner column, lets the user pick exactly one new owner
' for a file or folder, and saves the choice through the UPDATEOWNER stored procedure. Load builds
' the grid from usermaster and pre-checks the current owner. The check-box handler keeps only one
' row checked. OK reads that row into the public strOwnIDNew and strOwnr fields, runs the
' procedure, closes with DialogResult.OK and records an audit event. The two-argument constructor
' must be used, because Load reads strFileId.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Collections
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class frmChangeOwner

#Region "Declarations"

    ''' <summary>
    ''' Id of the file or folder being changed. Load looks in it for "FD" to decide whether the
    ''' apply-to-contents box is usable, and OK sends it trimmed as FILEFOLDERID.
    ''' </summary>
    Private strFileId As String
    Private strOwnID As String
    ''' <summary>
    ''' This field and strOwnIDNew are set by OK from the checked row, so the caller can read the
    ''' new owner after a DialogResult of OK.
    ''' </summary>
    Public strOwnr As String
    Public strOwnIDNew As String
    Dim dsuser As New DataSet
    Dim blnselectuser As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    ''' The strOwnr argument is the current owner's user id and goes into strOwnID, not into the
    ''' public strOwnr field, which stays empty until OK.
    ''' </summary>
    Public Sub New(ByVal strOwnr As String, ByVal strfid As String)
        strFileId = strfid
        strOwnID = strOwnr

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public Sub New()
        InitializeComponent()

    End Sub

#End Region

#Region "Events"

    Private Sub frmChangeOwner_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim dtGrid As New DataTable
            MainModule.LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Change Owner"
            ' Only users with delflag not 0 are listed, sorted by name, so the grid rows follow
            ' username order.
            Dim dtUsers As DataTable = MainModule.objDB.cmdDataTable("select userid, username from usermaster where delflag<>0 order by username")
            Dim dcCols(3) As DataColumn
            dcCols(0) = New DataColumn("colCownr", System.Type.GetType("System.String"))
            dcCols(1) = New DataColumn("colUseId", System.Type.GetType("System.String"))
            dcCols(2) = New DataColumn("colUserName", System.Type.GetType("System.String"))
            dtGrid.Columns.AddRange(dcCols)
            dsuser.Tables.Add(dtGrid)
            gdUsers.DataSource = dtGrid
            Dim drRow As DataRow
            For intI As Integer = 0 To dtUsers.Rows.Count - 1
                drRow = dtGrid.NewRow
                drRow(1) = dtUsers.Rows(intI)(0)
                drRow(2) = dtUsers.Rows(intI)(1)
                ' The current owner's row starts checked, and its id and name go to the label's
                ' Tag and Text. If no user matches strOwnID, every row starts at "0" and the label
                ' is left as designed.
                If dtUsers.Rows(intI)(0) = strOwnID Then
                    drRow(0) = "1"
                    lblOwnerText.Tag = drRow(1)
                    lblOwnerText.Text = drRow(2)
                Else
                    drRow(0) = "0"
                End If
                dtGrid.Rows.Add(drRow)
            Next
            dtUsers.Dispose()
            gvUsers.OptionsMenu.EnableColumnMenu = False
            ' Column indexes follow the order they were built in: 0 is the owner check box, 1 the
            ' hidden user id, 2 the user name.
            gvUsers.Columns(1).Visible = False
            gvUsers.Columns(2).Caption = "Available Users"
            gvUsers.Columns(0).Caption = "Owner"
            gvUsers.Columns(0).OptionsColumn.AllowEdit = True
            gvUsers.Columns(2).OptionsColumn.AllowEdit = False
            gvUsers.Columns(2).OptionsColumn.AllowFocus = False
            gvUsers.OptionsView.ShowGroupPanel = False
            gvUsers.Columns(0).OptionsColumn.AllowSort = DefaultBoolean.False
            gvUsers.Columns(0).OptionsColumn.AllowSize = False
            gvUsers.Columns(0).OptionsFilter.AllowAutoFilter = False
            gvUsers.Columns(2).OptionsFilter.AllowAutoFilter = False
            gvUsers.OptionsSelection.MultiSelect = False
            gvUsers.OptionsSelection.EnableAppearanceFocusedCell = False
            gvUsers.OptionsSelection.EnableAppearanceFocusedRow = True
            gvUsers.OptionsCustomization.AllowColumnMoving = False
            gvUsers.OptionsCustomization.AllowFilter = False
            gvUsers.Columns(0).Width = 30
            gvUsers.Columns(2).Width = 100
            ' The check edit stores the strings "1" and "0", which lets OK and the check-box
            ' handler compare cell values with "1" and "0".
            rpiuserchkbox = New RepositoryItemCheckEdit
            gdUsers.RepositoryItems.Add(rpiuserchkbox)
            With rpiuserchkbox
                .CheckStyle = CheckStyles.Standard
                .ValueChecked = "1"
                .ValueUnchecked = "0"
                .ValueGrayed = DBNull.Value
                .NullStyle = StyleIndeterminate.Grayed
            End With
            gvUsers.Columns(0).ColumnEdit = rpiuserchkbox
            ' Applying the change to a folder's contents is offered only when the id contains
            ' "FD". For example, an id with no "FD" leaves chkFolderFiles disabled.
            If Not strFileId.Contains("FD") Then
                chkFolderFiles.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The button stays disabled after the no-selection message below and is turned back on
        ' only by CellValueChanging when a cell is edited.
        cmdOK.Enabled = False
        Dim arrParams, arrValues As ArrayList
        Dim intI As Integer
        Try
            blnselectuser = False
            ' The first row holding "1" wins. The check-box handler keeps at most one such row.
            For intI = 0 To gvUsers.RowCount - 1
                If gvUsers.GetRowCellValue(intI, gvUsers.Columns(0)) = "1" Then
                    blnselectuser = True
                    strOwnIDNew = gvUsers.GetRowCellValue(intI, gvUsers.Columns("colUseId"))
                    strOwnr = gvUsers.GetRowCellValue(intI, gvUsers.Columns("colUserName"))
                    Exit For
                End If
            Next
            If blnselectuser Then
                arrParams = New ArrayList
                arrValues = New ArrayList
                arrParams.Add("APPLYTOFILEFOLDERS")
                ' Names and values are parallel lists, so each Add to arrParams must be matched by
                ' an Add to arrValues in the same order.
                arrValues.Add(IIf(chkFolderFiles.CheckState = CheckState.Checked, 1, 0))
                arrParams.Add("FILEFOLDERID")
                arrValues.Add(strFileId.Trim)
                arrParams.Add("NEWUID")
                arrValues.Add(strOwnIDNew.Trim)
                arrParams.Add("CURUID")
                arrValues.Add(MainModule.strUserId)
                arrParams.Add("OWNERSETTING")
                arrValues.Add(0)
                MainModule.objDB.storeProcedureNonQuery("UPDATEOWNER", arrParams, arrValues)
                Me.DialogResult = DialogResult.OK
                Me.Close()
                ' The audit entry is written after Close, using the same file or folder id that
                ' was passed to the procedure.
                MainModule.AddEvent(strFileId, MainModule.AuditEvent.ChangedOwner, 2)
                Exit Sub
            End If
            ' Reached only when no row is checked, so nothing is saved and focus returns to the
            ' grid.
            XtraMessageBox.Show(MainModule.Message("A90"), CStr(strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
            gvUsers.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvUsers_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvUsers.CellValueChanging
        Try
            cmdOK.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gives single selection. The focused row flips between "0" and "1", and every other row is
    ''' set to "0". With three rows and row 1 focused at "0", row 1 becomes "1" and rows 0 and 2
    ''' become "0".
    ''' </summary>
    Private Sub rpiuserchkbox_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiuserchkbox.EditValueChanged
        For intI As Integer = 0 To gvUsers.RowCount - 1
            If intI = gvUsers.FocusedRowHandle Then
                If gvUsers.GetFocusedRowCellValue(gvUsers.Columns(0)) = "0" Then
                    gvUsers.SetRowCellValue(intI, gvUsers.Columns(0), "1")
                Else
                    gvUsers.SetRowCellValue(intI, gvUsers.Columns(0), "0")
                End If
            Else
                gvUsers.SetRowCellValue(intI, gvUsers.Columns(0), "0")
            End If
        Next
    End Sub

#End Region

End Class
End Namespace
