' Lets the user add or edit one security-rights row for a user or group. The caller passes a table
' of rows that already have rights, a mode flag and the DataRow to fill. Load builds the user and
' group lists, removes entries already in that table, and in edit mode copies the row's Y/N flags
' into two checked lists. Check handlers write the flags back into the same row. Saving copies the
' chosen user or group into the row, exposes it through addSecurityRow and closes with OK.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports GalbeRio

Namespace ZenvaVan
Public Class FrmSecurity
    ''' <summary>
    ''' Existing rights rows; Load reads only their GUID column to hide users and groups that
    ''' already have an entry.
    ''' </summary>
    Private tblRight As DataTable
    Private dsUser As DataSet
    Private frm As SQLModule.Security
    ''' <summary>
    ''' "E" selects edit mode in Load; "A" makes the Save handler fill GUID and User from the
    ''' selected list. Load treats any value other than "E" as add.
    ''' </summary>
    Private strNewEdit As String
    ''' <summary>
    ''' The row being built or edited: column 0 is the GUID, column 1 the display name, then one Y/N
    ''' column per left-list item followed by one per right-list item.
    ''' </summary>
    Private drSelectedRow As DataRow
    ''' <summary>
    ''' True while Load pushes saved flags into the lists, so the check handlers do not write those
    ''' values back into the row mid-load.
    ''' </summary>
    Private blnFirst As Boolean
    ''' <summary>
    ''' Controls whether the last left-list item can be toggled; defaults to True.
    ''' </summary>
    Private blnChangeOwner As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal Callfrom As [Enum], ByRef tableright As DataTable, ByVal strNE As String, Optional ByVal SelectedRow As DataRow = Nothing, Optional ByVal blnChangeOwr As Boolean = True)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        tblRight = tableright
        frm = Callfrom
        strNewEdit = strNE
        drSelectedRow = SelectedRow
        blnChangeOwner = blnChangeOwr
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Set only on Save, to the same DataRow object the caller passed in, so the caller reads its
    ''' edits either here or through its own reference.
    ''' </summary>
    Private _addSecurityRow As DataRow
    Public Property addSecurityRow As DataRow
        Get
            Return _addSecurityRow
        End Get
        Set(ByVal value As DataRow)
            _addSecurityRow = value
        End Set
    End Property

    Private Sub FrmSecurity_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Must run first: it creates dsUser and sets the primary keys that Rows.Find below
            ' relies on.
            FillUserGroup()
            Dim i As Integer
            ' Each GUID found among the users is removed there, otherwise among the groups, so the
            ' add lists offer only entries without rights yet.
            For i = 0 To tblRight.Rows.Count - 1
                Dim drFind As DataRow = dsUser.Tables("User").Rows.Find(tblRight.Rows(i).Item("GUID"))
                If Not drFind Is Nothing Then
                    dsUser.Tables("User").Rows.Remove(drFind)
                Else
                    drFind = dsUser.Tables("Group").Rows.Find(tblRight.Rows(i).Item("GUID"))
                    If Not drFind Is Nothing Then
                        dsUser.Tables("Group").Rows.Remove(drFind)
                    End If
                End If

            Next
            Dim j As Integer

            If strNewEdit = "E" Then
                'GR or UR in GUID field decides whether item selected is user or group 
                If drSelectedRow.Item(0).ToString.StartsWith("GR") Then
                    lblTitle.Text = "Security rights for Group: " & drSelectedRow.Item(1)
                Else
                    lblTitle.Text = "Security rights for User: " & drSelectedRow.Item(1)
                End If

                cmdAdd.Text = "&Save"
                tabctrlUG.Enabled = False

                blnFirst = True

                'for left column
                For j = 0 To clboxRight.ItemCount - 1
                    ' Left item j maps to row column j + 2.
                    clboxRight.Items(j).CheckState = IIf(drSelectedRow.Item(j + 2) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
                'right column

                For j = 0 To clbxOherRight.ItemCount - 1
                    ' Right item j comes after all left columns. For example, with 5 left items,
                    ' right item 0 maps to column 7.
                    clbxOherRight.Items(j).CheckState = IIf(drSelectedRow.Item(j + clboxRight.ItemCount + 2) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
                blnFirst = False
            Else
                'add

                If dsUser.Tables("User").Rows.Count = 0 Then  'then there are no users left in user table so no further use of adding right
                    ' Only the user count is checked here because the user tab is the one shown
                    ' first; switching tabs re-evaluates the button.
                    cmdAdd.Enabled = False
                End If

                lblTitle.Text = "Add new security rights for the selected user or group"
                cmdAdd.Text = "&Add"

                ' A new row starts with every flag set to "N" across both lists. This requires a
                ' non-null SelectedRow in add mode too.
                For J = 0 To clboxRight.ItemCount + clbxOherRight.ItemCount - 1
                    drSelectedRow.Item(J + 2) = "N"
                Next

            End If

            clboxRight.Items(clboxRight.ItemCount - 1).Enabled = blnChangeOwner
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub FillUserGroup(Optional ByVal blnFol As Boolean = False, Optional ByVal blnSecTemplet As Boolean = False)
        'fills all users in ilbxuser exept super user

        Dim Primary(0) As DataColumn
        Dim Primary1(0) As DataColumn
        Try

            dsUser = New DataSet

            dsUser.Tables.Clear()
            objDB.cmdDataset("select Userid,UserName from usermaster where userid <> 'UR0001'and delFlag='1' order by username", dsUser, "User")
            ilbxUser.DisplayMember = dsUser.Tables("User").Columns("UserName").Caption
            ilbxUser.ValueMember = dsUser.Tables("User").Columns("Userid").Caption
            'fill user image icon in user table
            dsUser.Tables("User").Columns.Add("Icon", System.Type.GetType("System.String"), "0")
            ilbxUser.ImageIndexMember = "Icon"
            ' Primary keys make Rows.Find in Load work on the id columns.
            Primary(0) = dsUser.Tables("User").Columns("Userid")
            dsUser.Tables("User").PrimaryKey = Primary
            ilbxUser.DataSource = dsUser.Tables("User").DefaultView 'multiple instance (temp copies ) of same Dataset can be created which can be used to display data.

            objDB.cmdDataset("select* from groupmaster where groupid <> 'GR0001' order by Groupname", dsUser, "Group")
            ilbxGroup.DisplayMember = dsUser.Tables("Group").Columns("GroupName").Caption
            ilbxGroup.ValueMember = dsUser.Tables("Group").Columns("Groupid").Caption

            'for group 
            dsUser.Tables("Group").Columns.Add("Icon", System.Type.GetType("System.String"), "1")
            ilbxGroup.ImageIndexMember = "Icon"

            ' The group key uses the groupid column, matching the GUID values stored for groups in
            ' the rights table.
            Primary1(0) = dsUser.Tables("Group").Columns("groupid")
            dsUser.Tables("Group").PrimaryKey = Primary1
            ilbxGroup.DataSource = dsUser.Tables("Group")

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally

        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            If strNewEdit = "A" Then
                If tabctrlUG.SelectedTabPageIndex = 0 Then  'users
                    ' Tab page 0 holds users and any other page holds groups. The selected item's
                    ' value becomes the GUID and its text becomes the User column.
                    drSelectedRow.Item("GUID") = ilbxUser.GetItemValue(ilbxUser.SelectedIndex)
                    drSelectedRow.Item("User") = ilbxUser.GetItemText(ilbxUser.SelectedIndex)
                Else
                    drSelectedRow.Item("GUID") = ilbxGroup.GetItemValue(ilbxGroup.SelectedIndex)
                    drSelectedRow.Item("User") = ilbxGroup.GetItemText(ilbxGroup.SelectedIndex)
                End If
            End If
            addSecurityRow = drSelectedRow
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub clboxRight_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clboxRight.ItemCheck

        Dim i As Short
        Dim j As Short

        Try
            ' The left list acts as a ladder. Checking item k checks items 0 through k, and any
            ' change clears every item after k. For example, with 4 items, checking item 2 checks
            ' items 0 to 2 and clears item 3, and unchecking item 1 clears items 2 and 3 but keeps
            ' item 0.
            If e.State = CheckState.Checked Then
                For i = 0 To e.Index
                    clboxRight.Items(i).CheckState = CheckState.Checked
                Next
            End If
            For i = e.Index + 1 To clboxRight.ItemCount - 1
                clboxRight.Items(i).CheckState = CheckState.Unchecked
            Next

            ' Unchecking left item 2 also clears right item 1. Together with the ItemChecking
            ' handler, this means right item 1 is only checked while left item 2 is checked.
            If e.Index = 2 AndAlso e.State = CheckState.Unchecked Then
                clbxOherRight.Items(1).CheckState = CheckState.Unchecked
            End If

            If Not blnFirst Then
                ' The whole left list is rewritten into the row on each change, so flags changed
                ' by the ladder rule above are stored as well.
                For j = 0 To clboxRight.ItemCount - 1
                    drSelectedRow.Item(j + 2) = IIf(clboxRight.Items(j).CheckState = CheckState.Checked, "Y", "N")
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub clbxOherRight_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbxOherRight.ItemCheck
        Dim j As Short
        Try

            If Not blnFirst Then
                ' Rewrites every right-list flag, offset past the left columns, the same way Load
                ' reads them.
                For j = 0 To clbxOherRight.ItemCount - 1
                    drSelectedRow.Item(j + clboxRight.ItemCount + 2) = IIf(clbxOherRight.Items(j).CheckState = CheckState.Checked, "Y", "N")
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub ilbxGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ilbxGroup.SelectedIndexChanged
        Dim str As String
        Dim i As Integer

        Try
            ' Group rights are previewed only while the groups tab is active.
            If tabctrlUG.SelectedTabPageIndex = 1 Then
                ' Single quotes are doubled so the id can sit inside the SQL string literal.
                str = objDB.cmdExecuteScalar("Select groupright from groupmaster where groupid='" & Replace(CStr(ilbxGroup.GetItemValue(ilbxGroup.SelectedIndex)), "'", "''") & "'", False)
                For i = 0 To clboxRight.ItemCount - 1
                    ' The stored string uses the same order as the row flags without the two
                    ' leading columns: character i for left item i, then character n + i for right
                    ' item i, where n is the left count.
                    clboxRight.Items(i).CheckState = IIf(str.Substring(i, 1) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next

                For i = 0 To clbxOherRight.ItemCount - 1
                    clbxOherRight.Items(i).CheckState = IIf(str.Substring(i + clboxRight.ItemCount, 1) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub tabctrlUG_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlUG.SelectedPageChanged

        Try
            ' The Add button is enabled only when the list on the newly shown page still has
            ' entries after Load removed those already assigned.
            If e.Page.Tag = "Users" Then
                If dsUser.Tables("User").Rows.Count = 0 Then
                    cmdAdd.Enabled = False
                Else
                    cmdAdd.Enabled = True
                End If
            Else
                ' Any page not tagged "Users" is treated as the groups page and gets tagged
                ' "Groups".
                e.Page.Tag = "Groups"
                If dsUser.Tables("Group").Rows.Count = 0 Then
                    cmdAdd.Enabled = False
                Else
                    cmdAdd.Enabled = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub clbxOherRight_ItemChecking(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clbxOherRight.ItemChecking
        ' Blocks checking right item 1 while left item 2 is unchecked. A message is shown and the
        ' change is cancelled before it takes effect.
        If e.Index = 1 AndAlso e.NewValue = CheckState.Checked AndAlso clboxRight.Items(2).CheckState = CheckState.Unchecked Then
            XtraMessageBox.Show(Message("A289"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub clboxRight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clboxRight.SelectedIndexChanged

    End Sub
End Class
End Namespace
