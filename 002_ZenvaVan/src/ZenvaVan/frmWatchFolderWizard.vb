' Implements a two-step wizard dialog that creates or edits one watch folder record: the first
' page takes name, path, check interval and options, and the second page holds a grid of index
' properties and their values. When an id is given, Load first builds the empty property table and
' then FillWatchFolderData reads the joined database rows, fills the controls, collects the
' assigned users and groups into dsUser and adds each distinct property to the grid. The grid's
' value column gets an editor for each row chosen by that property's data type, and text lookups
' are cached per property id in dslkp. Finish checks that the folder exists, turns a mapped drive
' path into its network path through UNCPath, packs every field into parallel name and value lists
' and calls a stored procedure inside a transaction that is rolled back on any exception. Nearly
' every handler logs its exception and shows it only when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.DirectoryServices
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class frmWatchFolderWizard

#Region " API Constant Declarations"

    ''' <summary>
    ''' Windows error codes that UNCPath compares against the return value of WNetGetConnection.
    ''' </summary>
    Const NO_ERROR = 0
    Const ERROR_MORE_DATA = 234
    Const ERROR_EXTENDED_ERROR As Long = 1208
    Const ERROR_NOT_SUPPORTED As Long = 50
    Const ERROR_BAD_DEVICE As Long = 1200
    Const ERROR_CONNECTION_UNAVAIL As Long = 1201
    Const ERROR_NO_NET_OR_BAD_PATH As Long = 1203
    Const ERROR_NO_NETWORK As Long = 1222
    Const ERROR_NOT_CONNECTED As Long = 2250

#End Region

#Region "GetConnection API"
    ''' <summary>
    ''' ANSI mpr.dll call that writes the remote network name of a local device, such as a drive
    ''' letter, into the buffer; the buffer length is passed by reference.
    ''' </summary>
    Private Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" (ByVal lpszLocalName As String, ByVal lpszRemoteName As System.Text.StringBuilder, ByRef cbRemoteName As Integer) As Integer
#End Region
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Cache of lookup tables, one per text property, with the property id as the table name; it
    ''' lives as long as the form, so each property's values are queried only on the first edit.
    ''' </summary>
    Dim dslkp As New DataSet

    ''' <summary>
    ''' Edit constructor: a non-empty id makes Load fill the form from the database and makes Finish
    ''' send this id instead of DBNull.
    ''' </summary>
    Public Sub New(ByVal strwfid1 As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        strwfid = strwfid1
    End Sub

    ''' <summary>
    ''' Empty or Nothing means a new watch folder is being created.
    ''' </summary>
    Dim strwfid As String
    ''' <summary>
    ''' Created by SetPropertyGrid; FillWatchFolderData, btnAdd and btnDelete all work on its first
    ''' table, so SetPropertyGrid must run before them.
    ''' </summary>
    Dim dsProperty As DataSet
    ''' <summary>
    ''' Holds the available "User" and "Groupmaster" tables and the "AssUser" table of ids already
    ''' assigned to this folder.
    ''' </summary>
    Dim dsUser As New DataSet
    Dim blnClickUser As Boolean

    ''' <summary>
    ''' Set to True once Browse picks a folder that differs, ignoring case, from the one shown;
    ''' Finish uses it to choose the LASTMODIFYDATE value. Typing into the path box leaves it
    ''' unchanged.
    ''' </summary>
    Dim blneditpath As Boolean = False


    ''' <summary>
    ''' Tab index 1 is the properties page; the button is enabled only when Enable_DisablePREVNEXT
    ''' finds both required fields filled.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            tcWatchFolder.SelectedTabPageIndex = 1
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Try
            tcWatchFolder.SelectedTabPageIndex = 0
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Next is enabled only when both the name and the path are non-blank after trimming; a name of
    ''' "   " keeps it disabled. Both text-changed handlers call this.
    ''' </summary>
    Private Sub Enable_DisablePREVNEXT()
        Try
            If txtName.Text.Trim = "" Or txtwatchfolderpath.Text.Trim = "" Then
                btnNext.Enabled = False
            Else
                btnNext.Enabled = True
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' The comparison ignores case: an old path "c:\docs" and a chosen "C:\Docs" leave blneditpath
    ''' False. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        Dim fldrBrowse As New FolderBrowserDialog

        Try

            Dim oldpath As String = txtwatchfolderpath.Text
            oldpath = oldpath.ToUpper

            If fldrBrowse.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If IsNothing(fldrBrowse.SelectedPath) Then Exit Sub
                If fldrBrowse.SelectedPath.ToString.ToUpper = oldpath Then
                    blneditpath = False
                Else
                    blneditpath = True
                End If
                txtwatchfolderpath.Text = fldrBrowse.SelectedPath.ToString
                txtwatchfolderpath.Text = fldrBrowse.SelectedPath
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Disposing in Finally releases the dialog whether it was confirmed, cancelled or
            ' failed.
            fldrBrowse.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the cancel buttons on both pages; Cancel tells the caller nothing was saved.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, btnCancel2.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' SetPropertyGrid must come first because FillWatchFolderData adds rows to the table it
    ''' creates.
    ''' </summary>
    Private Sub frmWatchFolderWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleServer
            SetPropertyGrid()
            tcWatchFolder.SelectedTabPage = tabStep1
            ' A VB string comparison treats Nothing as equal to "", so the parameterless
            ' constructor also skips loading.
            If Not strwfid = "" Then
                FillWatchFolderData()
            End If
            txtName.Focus()
            txtName.Select()


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
   
    ''' <summary>
    ''' The left joins give one row per pairing of security entry and property, so the folder's own
    ''' columns repeat on every row and only row 0 is read for them; the loop further down removes
    ''' the duplicates from users and properties. If no row matches, the form stays blank. Quotes in
    ''' the id are doubled before it goes into the SQL text.
    ''' </summary>
    Private Sub FillWatchFolderData()
        Dim dsWD As New DataSet
        Try
            objDB.cmdDataset("SELECT WF.* ,isnull(g.groupname,u.username) NAME,WFS.USERID as WFUSRID ,WFP.PROPERTYID,WFP.PROPERTYVALUE,PR.PROPERTYNAME, PR.DATATYPE FROM WATCHFOLDER WF LEFT OUTER JOIN WATCHFOLDERSECURITY WFS ON WF.WFID=WFS.WFID LEFT OUTER JOIN WATCHFOLDERPROPERTY WFP ON WF.WFID=WFP.WFID LEFT OUTER JOIN USERMASTER U ON WFS.USERID=U.USERID LEFT OUTER JOIN GROUPMASTER G ON WFS.USERID=G.GROUPID LEFT OUTER JOIN PROPERTIES PR ON PR.PROPERTYID=WFP.PROPERTYID WHERE LOCAL_GLOBALWATCHFOLDER=1 and wf.wfid='" & Replace(strwfid, "'", "''") & "' order by foldername", dsWD, Nothing)
            If dsWD.Tables(0).Rows.Count > 0 Then
                txtName.Text = dsWD.Tables(0).Rows(0).Item("FOLDERNAME")
                txtwatchfolderpath.Text = dsWD.Tables(0).Rows(0).Item("FOLDERPATH")
                spnMinutes.EditValue = dsWD.Tables(0).Rows(0).Item("CHECKMINUTES")

                ' Each bit column is turned into a checkbox state; a DBNull in these columns would
                ' raise and be caught by the handler below.
                If dsWD.Tables(0).Rows(0).Item("INCLUDESUBFOL") = True Then
                    chkIncludeSubFolder.Checked = True
                Else
                    chkIncludeSubFolder.Checked = False
                End If

                If dsWD.Tables(0).Rows(0).Item("KEEPORIGINALDATE") = True Then
                    chkOrgDate.Checked = True
                Else
                    chkOrgDate.Checked = False
                End If


                txtFileDesc.Text = dsWD.Tables(0).Rows(0).Item("DESCRIPTION")
                ' Two flags map to one option index: DELETEFROMSOURCE gives 2 and wins over
                ' KEEPORIGINALOBJ, which gives 0; otherwise 1. Finish applies the reverse mapping.
                If dsWD.Tables(0).Rows(0).Item("DELETEFROMSOURCE") = True Then
                    rbtnWFOption.SelectedIndex = 2
                ElseIf dsWD.Tables(0).Rows(0).Item("KEEPORIGINALOBJ") = True Then
                    rbtnWFOption.SelectedIndex = 0
                Else
                    rbtnWFOption.SelectedIndex = 1
                End If
                ' The users and groups that the assigned ones are taken out of below.
                objDB.cmdDataset("select userid, username from usermaster", dsUser, "User")
                objDB.cmdDataset("select groupid, groupname from groupmaster", dsUser, "Groupmaster")
                Dim tbUser As DataTable = New DataTable
                ' AssUser is created only once, keyed on userid, so a repeated fill into the same
                ' dataset reuses it; adding an id that is already there would raise on the primary
                ' key.
                If Not dsUser.Tables.Contains("AssUser") Then
                    tbUser.TableName = "AssUser"
                    tbUser.Columns.Add("userid")
                    tbUser.Columns.Add("username")
                    tbUser.Columns.Add("Type")
                    Dim pk1(1) As DataColumn
                    pk1(0) = tbUser.Columns(0)
                    tbUser.PrimaryKey = pk1
                    dsUser.Tables.Add(tbUser)
                End If

                Dim arrUsr As New ArrayList, arrPrpty As New ArrayList
                ' Each distinct security id is handled once, tracked in arrUsr. Ids starting with
                ' "ur" (any case) are treated as users and "gr" as groups; any other id, including
                ' the empty one from rows with no security entry, is skipped.
                For Each dr As DataRow In dsWD.Tables(0).Rows
                    If Not arrUsr.Contains(dr("WFUSRID").ToString) Then
                        If dr("WFUSRID").ToString.ToLower.StartsWith("ur") Then
                            Dim newRow = dsUser.Tables("AssUser").NewRow
                            newRow.Item(0) = dr("WFUSRID").ToString
                            newRow.Item(1) = dr("NAME").ToString
                            newRow.Item(2) = "User"
                            dsUser.Tables("AssUser").Rows.Add(newRow)

                            ' Removes the assigned user from the available list so it is not
                            ' offered twice; AcceptChanges commits the deletion so the row
                            ' actually leaves the table.
                            Dim drf As DataRow() = dsUser.Tables("User").Select("userid='" & newRow.Item(0) & "'")
                            If drf.Length > 0 Then
                                drf(0).Delete()
                            End If
                            arrUsr.Add(dr("WFUSRID").ToString)
                            dsUser.Tables("User").AcceptChanges()


                        ElseIf dr("WFUSRID").ToString.ToLower.StartsWith("gr") Then
                            Dim newRow = dsUser.Tables("AssUser").NewRow
                            newRow.Item(0) = dr("WFUSRID").ToString
                            newRow.Item(1) = dr("NAME").ToString
                            newRow.Item(2) = "Group"
                            dsUser.Tables("AssUser").Rows.Add(newRow)

                            ' Same removal for an assigned group, taking it out of the available
                            ' groups.
                            Dim drfGrp As DataRow() = dsUser.Tables("Groupmaster").Select("groupid='" & newRow.Item(0) & "'")
                            If drfGrp.Length > 0 Then
                                drfGrp(0).Delete()
                                dsUser.Tables("Groupmaster").AcceptChanges()
                            End If

                            arrUsr.Add(dr("WFUSRID").ToString)
                           

                            dsUser.Tables("User").AcceptChanges()
                        End If
                    End If

                    ' Rows with no property (DBNull from the left join) are skipped and property
                    ' ids are de-duplicated through arrPrpty; for example, two security entries
                    ' and three properties give six joined rows but three grid rows.
                    If Not dr("PROPERTYID") Is DBNull.Value Then
                        If Not arrPrpty.Contains(dr("PROPERTYID")) Then
                            arrPrpty.Add(dr("PROPERTYID"))
                            Dim distNewRow = dsProperty.Tables(0).NewRow
                            distNewRow.Item("PROPERTYID") = dr("PROPERTYID")
                            distNewRow.Item("DATATYPE") = dr("DATATYPE")
                            distNewRow.Item("PROPERTYNAME") = dr("PROPERTYNAME")
                            distNewRow.Item("PROPERTYVALUE") = dr("PROPERTYVALUE")
                            dsProperty.Tables(0).Rows.Add(distNewRow)
                            dsProperty.Tables(0).AcceptChanges()
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Creates a new dsProperty holding an untyped four-column Property table and binds the grid to
    ''' it, replacing any earlier table. The id and data type columns are hidden and only the value
    ''' column can be edited.
    ''' </summary>
    Private Sub SetPropertyGrid()

        Try
            Dim dt As New DataTable
            dt.TableName = "Property"
            dt.Columns.Add("PROPERTYID")
            dt.Columns.Add("PROPERTYNAME")
            dt.Columns.Add("DATATYPE")
            dt.Columns.Add("PROPERTYVALUE")


            dsProperty = New DataSet
            dsProperty.Tables.Add(dt)
            grdProperty.DataSource = dsProperty.Tables(0)

            ' The lookups by column name depend on the grid having created its columns from the
            ' bound table.
            gvProperty.Columns("PROPERTYID").Visible = False
            gvProperty.Columns("DATATYPE").Visible = False
            gvProperty.Columns("PROPERTYNAME").Caption = "Index"
            gvProperty.Columns("PROPERTYVALUE").Caption = "Index Value"
            gvProperty.OptionsBehavior.Editable = True
            gvProperty.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProperty.Columns("PROPERTYVALUE").OptionsColumn.AllowEdit = True
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try

    End Sub
   
    ''' <summary>
    ''' Builds a WHERE clause that excludes names already in the grid and passes it to the select
    ''' dialog. For example, rows "Invoice" and "Date" give " Where UPPER(PROPERTYNAME) &lt;&gt;
    ''' 'INVOICE' AND UPPER(PROPERTYNAME) &lt;&gt; 'DATE'". An empty grid sends "".
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim frmp As New frmPropertySelect
            Dim strQuery As String = ""
            Dim j As Integer = 0
            For j = 0 To gvProperty.RowCount - 1
                If Not gvProperty.GetRowCellValue(j, "PROPERTYNAME").ToString = "" Then
                    If strQuery = "" Then
                        strQuery = " Where UPPER(PROPERTYNAME) <> '" & gvProperty.GetRowCellValue(j, "PROPERTYNAME").ToString.ToUpper.Replace("'", "''") & "'"
                    Else
                        strQuery = strQuery & " AND UPPER(PROPERTYNAME) <> '" & gvProperty.GetRowCellValue(j, "PROPERTYNAME").ToString.ToUpper.Replace("'", "''") & "'"
                    End If
                End If
            Next
            frmp.strQuery = strQuery
            If frmp.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The chosen rows are read from frmPropertySelect.dsProp; the Property table has
                ' no primary key, so Merge appends the rows instead of matching existing ones.
                dsProperty.Tables(0).Merge(frmPropertySelect.dsProp.Tables(0))
                grdProperty.DataSource = dsProperty.Tables(0)

            End If
            frmp.Dispose()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try

            ' The focused grid row handle is used directly as the row index in the underlying
            ' table.
            If gvProperty.SelectedRowsCount > 0 Then
                dsProperty.Tables(0).Rows.RemoveAt(gvProperty.FocusedRowHandle)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilt each time a STATIC value cell is edited.
    ''' </summary>
    Dim rpiCmbt, rpiCmbs As RepositoryItemComboBox
    Friend WithEvents rpilookupedit As RepositoryItemLookUpEdit

    ''' <summary>
    ''' Runs when a cell starts editing and acts only on the value column. It reads the id from
    ''' column 0 and the data type from column 2 by position, which relies on the table's column
    ''' order PROPERTYID, PROPERTYNAME, DATATYPE, PROPERTYVALUE. Data types other than TEXT, STATIC,
    ''' DATE and NUMERIC keep the grid's default text editor.
    ''' </summary>
    Private Sub gvProperty_CustomRowCellEditForEditing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProperty.CustomRowCellEditForEditing
        Try
            Dim datatype, propertyid As String
            If e.Column Is gvProperty.Columns("PROPERTYVALUE") Then
                propertyid = gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(0))
                datatype = gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns(2))

                If datatype.ToUpper = "TEXT" Then
                    rpilookupedit = New RepositoryItemLookUpEdit
                    ' Filled only on the first edit of this property: a blank row with pid 0 is
                    ' inserted at the top so the value can be cleared, and a non-null current cell
                    ' value is appended with pid -21 so a value missing from the master list still
                    ' shows. Later edits reuse this cached table as it is.
                    If Not dslkp.Tables.Contains(propertyid) Then
                        ' p1 and p2 both carry the property value text, so display and stored
                        ' value are the same string.
                        Dim strQueryLkp As String = "select  pid,propertyvalue p2,propertyvalue p1 from propertyvalue where propertyid= '" & Replace(propertyid, "'", "''") & "' order by upper(propertyvalue)"
                        objDB.cmdDataset(strQueryLkp, dslkp, propertyid)
                        Dim dr As DataRow = dslkp.Tables(propertyid).NewRow
                        dr("pid") = 0
                        dr("p1") = ""
                        dr("p2") = ""
                        dslkp.Tables(propertyid).Rows.InsertAt(dr, 0)

                        If Not gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns("PROPERTYVALUE")) Is DBNull.Value Then
                            Dim drn As DataRow = dslkp.Tables(propertyid).NewRow
                            drn("pid") = -21
                            drn("p1") = gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns("PROPERTYVALUE")).ToString.Trim
                            drn("p2") = gvProperty.GetRowCellValue(e.RowHandle, gvProperty.Columns("PROPERTYVALUE")).ToString.Trim
                            dslkp.Tables(propertyid).Rows.Add(drn)
                        End If
                    End If


                    rpilookupedit.DataSource = dslkp.Tables(propertyid)

                    rpilookupedit.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(propertyid).Columns(1).ToString))
                    rpilookupedit.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(propertyid).Columns(2).ToString))
                    rpilookupedit.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(propertyid).Columns(0).ToString))

                    rpilookupedit.Columns(0).Caption = "PID"
                    rpilookupedit.Columns(1).Caption = "Property Value"
                    rpilookupedit.Columns(2).Caption = "Property Value"
                    ' The lookup columns are added in the order p2, p1, pid; hiding pid and p2
                    ' leaves only p1 visible in the dropdown.
                    rpilookupedit.Columns(dslkp.Tables(propertyid).Columns(0).ToString).Visible = False
                    rpilookupedit.Columns(dslkp.Tables(propertyid).Columns(1).ToString).Visible = False

                    ' Displays p1 and stores p2; since both hold the same text, the grid cell ends
                    ' up holding the value text itself.
                    rpilookupedit.DisplayMember = dslkp.Tables(propertyid).Columns(2).ToString
                    rpilookupedit.ValueMember = dslkp.Tables(propertyid).Columns(1).ToString
                    rpilookupedit.TextEditStyle = TextEditStyles.Standard
                    rpilookupedit.ImmediatePopup = False
                    rpilookupedit.AutoHeight = False
                    rpilookupedit.CaseSensitiveSearch = False
                    rpilookupedit.DropDownRows = 7
                    rpilookupedit.HotTrackItems = True
                    rpilookupedit.NullText = ""

                    rpilookupedit.ReadOnly = False
                    rpilookupedit.ShowFooter = False
                    rpilookupedit.ShowHeader = False
                    rpilookupedit.SortColumnIndex = 3
                    ' ProcessNewValue lets the user type text that is not in the list; the handler
                    ' adds it to the cached table.
                    AddHandler rpilookupedit.ProcessNewValue, AddressOf rpilookupedit_ProcessNewValue
                    e.RepositoryItem = rpilookupedit

                End If

                ' STATIC is a closed list: text entry is disabled, the values are queried again on
                ' every edit instead of being cached, and the combo sorts them.
                If datatype.ToUpper = "STATIC" Then

                    rpiCmbs = New RepositoryItemComboBox
                    With rpiCmbs
                        .HotTrackItems = True
                        .ImmediatePopup = True
                        .AutoComplete = True
                        .Sorted = True
                        .NullText = ""
                        .TextEditStyle = TextEditStyles.DisableTextEditor
                    End With
                    Dim strquery1 As String = "select pid, propertyvalue from propertyvalue where propertyid = '" & Replace(propertyid, "'", "''") & "' order by propertyvalue"
                    Dim dt As DataTable = objDB.cmdDataTable(strquery1)

                    Dim i As Integer = 0
                    For i = 0 To dt.Rows.Count - 1
                        rpiCmbs.Items.Add(dt.Rows(i).Item(1))
                    Next
                    e.RepositoryItem = rpiCmbs
                    dt.Dispose()

                End If


                ' DATE uses a date editor with the short-date mask "d"; a new repository item is
                ' added to the grid on every edit.
                If datatype.ToUpper = "DATE" Then
                    Dim rpinumber As New RepositoryItemDateEdit
                    rpinumber = New RepositoryItemDateEdit
                    rpinumber.EditMask = "d"
                    grdProperty.RepositoryItems.Add(rpinumber)
                    e.RepositoryItem = rpinumber
                End If

                ' NUMERIC uses a spin editor, added to the grid's repository items on every edit.
                If datatype.ToUpper = "NUMERIC" Then
                    Dim rpinumeric As New RepositoryItemSpinEdit
                    grdProperty.RepositoryItems.Add(rpinumeric)
                    e.RepositoryItem = rpinumeric
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Handles text typed into a TEXT lookup that matches no list entry. Empty text clears the
    ''' editor. Otherwise the text is added as a new row to the editor's data source, which is the
    ''' cached dslkp table, so it stays offered in later edits of the same property, and the text is
    ''' written straight into the focused cell.
    ''' </summary>
    Private Sub rpilookupedit_ProcessNewValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles rpilookupedit.ProcessNewValue
        Try
            Dim edit As DevExpress.XtraEditors.LookUpEdit = gvProperty.ActiveEditor
            Dim strPname As String = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, "PROPERTYNAME")
            If e.DisplayValue = String.Empty Then
                edit.EditValue = Nothing
                e.Handled = True
                Exit Sub
            End If
            Dim dsource As DataTable = edit.Properties.DataSource

            Dim datatypeId As String
            ' The new row's pid is 1 when the source is empty and 11111 otherwise; the displayed
            ' and stored columns both get the typed text.
            If dsource.Rows.Count = 0 Then
                datatypeId = 1
            Else
                datatypeId = 11111
            End If

            Dim drv As DataRow = dsource.NewRow()
            drv(1) = e.DisplayValue
            drv(2) = e.DisplayValue
            drv("PID") = datatypeId
            dsource.Rows.Add(drv)
            dsource.AcceptChanges()
            gvProperty.SetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.FocusedColumn, e.DisplayValue)
            edit.EditValue = e.DisplayValue
            e.Handled = True

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Asks Windows for the network name behind the first two characters, such as "Z:" from
    ''' "Z:\Scans", and returns whatever the buffer holds: a share path for a mapped drive, or an
    ''' empty string for a local or unmapped drive or a failed call. An empty result is logged
    ''' together with the input path.
    ''' </summary>
    Public Function UNCPath(ByVal strPath As String) As String
        Try
            Const I_MAX_LEN As Integer = 255
            Dim lRet As String
            Dim sMessage As String
            Dim sBuff As New StringBuilder(I_MAX_LEN)

            lRet = WNetGetConnection(Strings.Left(strPath, 2), sBuff, I_MAX_LEN)

            Select Case lRet
                Case ERROR_BAD_DEVICE
                    sMessage = "Error: Bad Device"
                Case ERROR_CONNECTION_UNAVAIL
                    sMessage = "Error: Connection Un-Available"
                Case ERROR_EXTENDED_ERROR
                    sMessage = "Error: Extended Error"
                Case ERROR_MORE_DATA
                    sMessage = "Error: More Data"
                Case ERROR_NOT_SUPPORTED
                    sMessage = "Error: Feature not Supported"
                Case ERROR_NO_NET_OR_BAD_PATH
                    sMessage = "Error: No Network Available or Bad Path"
                Case ERROR_NO_NETWORK
                    sMessage = "Error: No Network Available"
                Case ERROR_NOT_CONNECTED
                    sMessage = "Error: Not Connected"
                Case NO_ERROR
            End Select

            If sBuff.ToString.Trim <> "" Then
                UNCPath = sBuff.ToString
            Else
                WriteLogServer("Docs Path is :" & strPath)
                UNCPath = sBuff.ToString
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Saves the wizard. It stops without saving when the folder does not exist, builds parallel
    ''' lists in which name i pairs with value i, and sends them to the NEWWATCHFOLDER stored
    ''' procedure. Any exception after the transaction starts rolls it back and leaves the dialog
    ''' open.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Try

            Dim strAccess As String = "UR0001"
            If Not IO.Directory.Exists(txtwatchfolderpath.Text) Then
                XtraMessageBox.Show(MainModule.Message("WF3"), strDVTitleServer, MessageBoxButtons.OK)
                txtwatchfolderpath.Focus()
                Exit Sub
            End If

            Dim arrToSave As New ArrayList
            Dim arrValues As New ArrayList
            ' The transaction begins before the values are gathered, so a failure while building
            ' them, including in the path conversion, also reaches the rollback.
            objDB.BeginTran()
            'Transtion Start

            arrToSave.Add("WFID")
            ' DBNull for WFID marks a new record; an edit sends the existing id.
            If strwfid = "" Then
                arrValues.Add(DBNull.Value)
            Else
                arrValues.Add(strwfid)
            End If


            arrToSave.Add("FNAME")
            arrValues.Add(txtName.Text)

            arrToSave.Add("FPATH")


            Dim str As String = txtwatchfolderpath.Text

            ' A drive-letter path is converted, so "Z:\Scans\" with Z: mapped to "\\srv\share"
            ' becomes "\\srv\share\Scans", with the trailing backslash dropped. Local drives and
            ' paths already starting with "\\" are kept as typed, trailing backslash included.
            If Not str.StartsWith("\\") Then
                Dim tempstr As String = UNCPath(Mid(str, 1, 2))
                If Not tempstr.Trim = "" Then
                    str = tempstr.ToString.Trim + Mid(str, 3, str.Length)
                    If str.EndsWith("\") Then
                        str = str.Remove(str.Length - 1, 1)
                    End If
                End If

            End If


            arrValues.Add(str)
            arrToSave.Add("LOC_OR_GLOBAL")
            ' LOC_OR_GLOBAL, PRESERVEFOL and an empty COMPNAME are fixed values that the wizard
            ' never lets the user change.
            arrValues.Add(True)

            arrToSave.Add("USERID")
            arrValues.Add(strUserId)

            arrToSave.Add("COMPNAME")
            arrValues.Add("")

            arrToSave.Add("INCLUDESUBFOL")
            arrValues.Add(chkIncludeSubFolder.Checked)

            arrToSave.Add("PRESERVEFOL")
            arrValues.Add(True)

            arrToSave.Add("KEEPORIGINALDATE")
            arrValues.Add(chkOrgDate.Checked)

            arrToSave.Add("DELETEFROMSOURCE")
            ' Reverse of the mapping in FillWatchFolderData: index 2 sets DELETEFROMSOURCE, index
            ' 0 sets KEEPORIGINALFILE further down, and index 1 leaves both False.
            If rbtnWFOption.SelectedIndex = 2 Then
                arrValues.Add(True)
            Else

                arrValues.Add(False)
            End If

            arrToSave.Add("LASTMODIFYDATE")
            ' A new folder, or an edit whose path was changed through Browse, sends DBNull; any
            ' other edit sends the current time.
            If strwfid = "" Then
                arrValues.Add(DBNull.Value)
            Else
                If blneditpath Then

                    arrValues.Add(DBNull.Value)
                Else
                    arrValues.Add(Now())
                End If

            End If


            arrToSave.Add("CHECKMINUTES")
            arrValues.Add(spnMinutes.EditValue)


            arrToSave.Add("DESC")
            arrValues.Add(txtFileDesc.Text)

            Dim i As Integer
            Dim strPropertyIDs, strPropValues As String
            ' Joins the ids and values of rows that have an id, using the "Š" separator, and a
            ' trailing separator is added after the loop. For example, rows (A, "x") and (B, "")
            ' give "AŠBŠ" and "xŠŠ". Both strings start as Nothing, which compares equal to "", so
            ' the first row takes the first branch.
            For i = 0 To gvProperty.RowCount - 1
                If Not gvProperty.GetRowCellValue(i, "PROPERTYID").ToString = "" Then

                    If strPropertyIDs = "" Then
                        strPropertyIDs = gvProperty.GetRowCellValue(i, "PROPERTYID")

                        strPropValues = gvProperty.GetRowCellValue(i, "PROPERTYVALUE").ToString
                        If Not strPropValues = "" Then
                            strPropValues = strPropValues.Trim
                        End If
                    Else
                        strPropertyIDs = strPropertyIDs & _
                        "Š" & gvProperty.GetRowCellValue(i, "PROPERTYID")
                        strPropValues = strPropValues & _
                        "Š" & gvProperty.GetRowCellValue(i, "PROPERTYVALUE").ToString
                        If Not strPropValues = "" Then
                            strPropValues = strPropValues.Trim
                        End If
                    End If

                End If
            Next
            If Not strPropertyIDs = "" Then
                strPropertyIDs = strPropertyIDs & "Š"
                strPropValues = strPropValues & "Š"
            End If

            arrToSave.Add("PROPERTYID")
            ' When no property rows exist, both lists are sent as DBNull instead of empty strings.
            If strPropertyIDs = "" Then
                arrValues.Add(DBNull.Value)
            Else
                arrValues.Add(strPropertyIDs)
            End If

            arrToSave.Add("PROPERTYVALUE")
            If strPropValues = "" Then
                arrValues.Add(DBNull.Value)
            Else
                arrValues.Add(strPropValues)
            End If

            arrToSave.Add("SECURITY")
            ' The security value is always the fixed strAccess set at the top of this method.
            arrValues.Add(strAccess)

            arrToSave.Add("KEEPORIGINALFILE")
            If rbtnWFOption.SelectedIndex = 0 Then
                arrValues.Add(True)
            Else
                arrValues.Add(False)
            End If

            ' The stored procedure receives names and values by matching position, so the two
            ' lists must stay in step.
            objDB.storeProcedureNonQuery("NEWWATCHFOLDER", arrToSave, arrValues)
            arrToSave.Clear()
            arrValues.Clear()

            ' Commit comes before the dialog closes with OK, so the caller sees OK only after a
            ' successful save.
            objDB.CommitTran()
            'Transtion End
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            objDB.RollbackTran()
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rechecks whether Next can be enabled each time the path changes.
    ''' </summary>
    Private Sub txtwatchfolderpath_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtwatchfolderpath.EditValueChanged
        Try
            Enable_DisablePREVNEXT()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Warns when the typed folder does not exist. It leaves e.Cancel unset, and Finish repeats the
    ''' existence check before saving.
    ''' </summary>
    Private Sub txtwatchfolderpath_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtwatchfolderpath.Validating
        Try
            If Not IO.Directory.Exists(txtwatchfolderpath.Text) Then
                XtraMessageBox.Show(MainModule.Message("WF3"), strDVTitleServer, MessageBoxButtons.OK)
                txtwatchfolderpath.Focus()
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rechecks whether Next can be enabled each time the name changes.
    ''' </summary>
    Private Sub txtName_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.EditValueChanged
        Try
            Enable_DisablePREVNEXT()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub
End Class
End Namespace
