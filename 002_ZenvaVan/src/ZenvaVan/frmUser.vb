' Lets the signed-in user view and edit their own profile, keyed throughout on
' MainModule.strUserId. On load the form hides the user-name, authentication and confirm-password
' inputs and locks the group, rights and owner panels, then DispalyUserData fills every control
' from the three result tables of GETUSERDATA. Saving turns the checked groups and rights back
' into strings and sends them with the profile fields to UPDATEUSER as parallel lists, then fills
' the ur* fields and closes with OK. The override checkbox loads the user lookup on demand, and
' the reset button copies default settings into the user's row and ends the application.
Imports System.DirectoryServices
Imports GalbeRio
Imports GalbeRio.ModMain
Imports System.Management
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Namespace ZenvaVan
Public Class frmUser
    ''' <summary>
    ''' These four fields are set only after UPDATEUSER succeeds in cmdSave_Click, from its first
    ''' output value and the saved form values; before that they keep their defaults.
    ''' </summary>
    Friend urId As String
    Friend urUser As String
    Friend urName As String
    Friend urDesc As String
    Private mySearcher As DirectoryServices.DirectorySearcher

    ''' <summary>
    ''' Every visibility and enabled setting is applied before DispalyUserData runs, so the loaded
    ''' values land in controls already configured. chkActive is shown and then hidden again, so it
    ''' ends hidden.
    ''' </summary>
    Private Sub frmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = ModMain.strDVTitleClient & " - " & "Edit User Profile"
            Me.cmbUser.Visible = False
            Me.txtUser.Visible = False
            Me.cmbUser.Visible = False
            Me.CmbAuth.Visible = False
            lblConPwd.Visible = False
            txtConPwd.Visible = False

            txtPwd.Enabled = False
            Me.chkActive.Visible = True
            Me.lblAuthText.Visible = True
            Me.lblUserText.Visible = True
            Me.btnReset.Visible = True
            grpGroup.Enabled = False
            grpRights.Enabled = False
            grpOwner.Enabled = False
            Me.chkActive.Visible = False
            DispalyUserData()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Each procedure parameter adds one entry at the same index to arrCol, arrVal, arrNull,
    ''' arrType and arrSize, so the lists must stay the same length and in the same order. UID is
    ''' the only entry flagged 3 in arrNull; every other entry uses 1.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim arrCol, arrVal, arrNull, arrOut, arrType, arrSize As ArrayList
        Dim i As Short
        Dim restrightstr As String = ""
        Dim gstr As String
        Dim uname As String = ""
        Dim pswd As String
        arrNull = New ArrayList
        arrOut = New ArrayList
        arrType = New ArrayList
        arrSize = New ArrayList
        Try
            uname = lblUserText.Text

            pswd = ""
            ' At least one group must be checked. Otherwise a message is shown and the method
            ' exits before any database call.
            If Me.clbxGroup.CheckedItems.Count = 0 Then
                XtraMessageBox.Show(Me, MainModule.Message("GU22"), CStr(ModMain.strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtUser.Focus()
                Exit Sub
            End If

            ' With override on, a user must be chosen in the lookup before saving.
            If Me.chkOverride.Checked = True AndAlso Me.LkpOveruser.Text = "" Then
                XtraMessageBox.Show(Me, MainModule.Message("GU23"), CStr(ModMain.strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.CmbAuth.Focus()
                Exit Sub
            End If
            ' gstr starts as Nothing, which VB concatenates as an empty string. With groups A and
            ' B checked it becomes "A,B,", keeping the trailing comma.
            For i = 0 To Me.clbxGroup.CheckedItems.Count - 1
                gstr = gstr & Me.clbxGroup.CheckedItems(i) & ","
            Next

            ' Builds one character per rights item, in list order. Only Unchecked gives "N", so an
            ' indeterminate item counts as "Y". Four items checked, unchecked, checked,
            ' indeterminate give "YNYY". DispalyUserData reads the string back by the same
            ' positions.
            For i = 0 To Me.clbxAppRight.Items.Count - 1
                restrightstr = restrightstr & IIf(Me.clbxAppRight.Items(i).CheckState <> CheckState.Unchecked, "Y", "N")
            Next


            arrCol = New ArrayList
            arrVal = New ArrayList
            arrOut = New ArrayList

            ' INTID is always sent as the constant 2.
            arrCol.Add("INTID")
            arrVal.Add(2)
            arrNull.Add(1)
            arrType.Add(SqlDbType.Int)
            arrSize.Add(1)

            arrCol.Add("AUTHTYPE")
            ' 0 is "Melranex" and 1 is "Active Directory", matching how DispalyUserData set the
            ' index.
            arrVal.Add(Me.CmbAuth.SelectedIndex)
            arrNull.Add(1)
            arrType.Add(SqlDbType.Bit)
            arrSize.Add(1)

            arrCol.Add("UNAME")
            arrVal.Add(uname)
            arrNull.Add(1)
            arrType.Add(SqlDbType.NVarChar)
            ' String sizes are the current text lengths, so an empty value is sent with size 0.
            arrSize.Add(uname.Length)

            ' pswd is always empty here. The password itself is changed only through
            ' cmdChangePwd_Click.
            arrCol.Add("UPASS")
            arrVal.Add(pswd)
            arrNull.Add(1)
            arrType.Add(SqlDbType.NVarChar)
            arrSize.Add(pswd.Length)

            arrCol.Add("UFULLNAME")
            arrVal.Add(Me.txtFullName.Text.Trim)
            arrNull.Add(1)
            arrType.Add(SqlDbType.NVarChar)
            arrSize.Add(Me.txtFullName.Text.Trim.Length)

            arrCol.Add("UEMAIL")
            arrVal.Add(Me.txtEmail.Text.Trim)
            arrNull.Add(1)
            arrType.Add(SqlDbType.NVarChar)
            arrSize.Add(Me.txtEmail.Text.Trim.Length)

            arrCol.Add("UDESC")
            arrVal.Add(Me.txtDesc.Text.Trim)
            arrNull.Add(1)
            arrType.Add(SqlDbType.NVarChar)
            arrSize.Add(Me.txtDesc.Text.Trim.Length)

            arrCol.Add("GID")
            arrVal.Add(gstr)
            arrNull.Add(1)
            arrType.Add(SqlDbType.VarChar)
            arrSize.Add(gstr.Length)

            arrCol.Add("APPRIGHT")
            arrVal.Add(restrightstr)
            arrNull.Add(1)
            arrType.Add(SqlDbType.VarChar)
            arrSize.Add(restrightstr.Length)

            arrCol.Add("OVERRIDEUSER")
            ' An empty lookup value, which chkOverride_CheckedChanged sets when override is turned
            ' off, is sent as DBNull so no override user is stored.
            If Me.LkpOveruser.EditValue = "" Then
                arrVal.Add(DBNull.Value)
            Else
                arrVal.Add(Me.LkpOveruser.EditValue)
            End If
            arrNull.Add(1)
            arrType.Add(SqlDbType.Char)
            arrSize.Add(6)

            arrCol.Add("ACTIVE")
            ' CheckState is sent for a Bit column: Unchecked is 0 and Checked is 1.
            arrVal.Add(Me.chkActive.CheckState)
            arrNull.Add(1)
            arrType.Add(SqlDbType.Bit)
            arrSize.Add(1)

            arrCol.Add("UID")
            ' The same key DispalyUserData loaded with, so the update targets the current user's
            ' row.
            arrVal.Add(MainModule.strUserId)
            arrNull.Add(3)
            arrType.Add(SqlDbType.Char)
            arrSize.Add(6)

            MainModule.objDB.storeProcedureNonQuery("UPDATEUSER", arrCol, arrVal, arrNull, arrOut, arrType, arrSize)
            RefreshEmailAlertFlags()
            ' If the call leaves arrOut empty, this indexing throws. The catch then logs it, and
            ' the form stays open without DialogResult.OK.
            Me.urId = arrOut(0)
            Me.urUser = uname
            Me.urName = Me.txtFullName.Text
            Me.urDesc = Trim(Me.txtDesc.Text)
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The references are cleared on both success and failure.
            arrCol = Nothing
            arrVal = Nothing
            arrType = Nothing
            arrOut = Nothing
            arrNull = Nothing
            arrSize = Nothing
        End Try
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' GETUSERDATA returns three tables: table 0 holds all groups (column 0 is the value, column 1
    ''' the text), table 1 holds the user's row, and table 2 holds the user's group ids. Table 1
    ''' must have a row; otherwise Rows(0) throws and the catch only logs it.
    ''' </summary>
    Private Sub DispalyUserData()
        Dim ds As New DataSet
        Try
            MainModule.arrParam = New ArrayList
            MainModule.arrValue = New ArrayList
            MainModule.arrParam.Add("UID")
            MainModule.arrValue.Add(MainModule.strUserId)

            ds = MainModule.objDB.storeProcedureDataset("GETUSERDATA", MainModule.arrParam, MainModule.arrValue, Nothing, Nothing, Nothing, Nothing)
            Me.clbxGroup.DataSource = ds.Tables(0)
            Me.clbxGroup.DisplayMember = ds.Tables(0).Columns(1).Caption
            Me.clbxGroup.ValueMember = ds.Tables(0).Columns(0).Caption

            ' A true AUTHENTICATION value selects index 1, and false selects 0. cmdSave_Click
            ' sends this index back as AUTHTYPE.
            Me.CmbAuth.SelectedIndex = IIf(ds.Tables(1).Rows(0).Item("AUTHENTICATION"), 1, 0)
            Me.lblAuthText.Text = Me.CmbAuth.SelectedItem.ToString

            Me.chkActive.CheckState = IIf(ds.Tables(1).Rows(0)("ACTIVE") = True, 1, 0)
            Me.lblUserText.Text = ds.Tables(1).Rows(0).Item("username") & ""
            Me.txtFullName.Text = ds.Tables(1).Rows(0).Item("fullname") & ""
            Me.txtDesc.Text = ds.Tables(1).Rows(0).Item("userdesc") & ""
            ' The stored password is never loaded; a fixed mask is shown instead.
            Me.txtPwd.Text = "******"

            Me.txtEmail.Text = ds.Tables(1).Rows(0).Item("email") & ""
            ' Checking chkOverride raises CheckedChanged, which gives the lookup its data source
            ' before the stored user id is assigned on the next line.
            If ds.Tables(1).Rows(0).Item("OVERRIDEUSER") IsNot DBNull.Value Then
                Me.chkOverride.CheckState = CheckState.Checked
                Me.LkpOveruser.EditValue = ds.Tables(1).Rows(0).Item("OVERRIDEUSER")
            End If

            ' For this one id, every group and every right is checked regardless of the stored
            ' data.
            If MainModule.strUserId = "UR0001" Then
                clbxGroup.CheckAll()
                clbxAppRight.CheckAll()
            Else
                Dim f, t As Integer
                ' Each row of table 2 checks the first group item whose value equals its groupid,
                ' then leaves the inner loop.
                For f = 0 To ds.Tables(2).Rows.Count - 1
                    For t = 0 To Me.clbxGroup.ItemCount - 1
                        If ds.Tables(2).Rows(f).Item("groupid") = Me.clbxGroup.GetItemValue(t) Then
                            Me.clbxGroup.SetItemChecked(t, True)
                            Exit For
                        End If
                    Next
                Next
                Me.clbxAppRight.UnCheckAll()
                For t = 0 To Me.clbxAppRight.Items.Count - 1
                    ' Character t of appright drives rights item t. If the string is shorter than
                    ' the list, for example "YNY" with four items, Substring throws at t = 3. The
                    ' fourth right then stays unchecked, and the error is logged.
                    If ds.Tables(1).Rows(0).Item("appright").ToString.Substring(t, 1) = "Y" Then
                        Me.clbxAppRight.SetItemChecked(t, True)
                    End If
                Next
            End If

        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs on success and failure alike, disposing the dataset and the shared command used
            ' by the call.
            ds.Dispose()
            MainModule.objDB.sqlcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lookup columns are added on every check and cleared on every uncheck, so they never pile up.
    ''' The value is userid with its column hidden, and the visible text is username, filtered to
    ''' rows with delFlag '1'.
    ''' </summary>
    Private Sub chkOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged
        Try
            If Me.chkOverride.Checked = True Then
                Me.LkpOveruser.Enabled = True
                Me.LkpOveruser.Enabled = True
                Dim ds As New DataSet
                MainModule.objDB.cmdDataset("select userid ,username As Users from usermaster where delFlag='1'", ds, "User")
                Me.LkpOveruser.Properties.DataSource = ds.Tables("User")

                Me.LkpOveruser.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables("User").Columns(0).ToString))
                Me.LkpOveruser.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables("User").Columns(1).ToString))
                Me.LkpOveruser.Properties.DisplayMember = ds.Tables("User").Columns(1).ToString
                Me.LkpOveruser.Properties.ValueMember = ds.Tables("User").Columns(0).ToString
                Me.LkpOveruser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
                Me.LkpOveruser.Properties.Columns(0).Visible = False
                ds.Dispose()
                Me.lblOverUser.Enabled = True
            Else
                ' Clearing the value makes a later save send DBNull for OVERRIDEUSER.
                Me.LkpOveruser.EditValue = ""
                Me.LkpOveruser.Properties.Columns.Clear()
                Me.LkpOveruser.Enabled = False
                Me.lblOverUser.Enabled = False
                Me.lblOverUser.Enabled = False
            End If
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub txtPhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = MainModule.IsPhoneNumber(e.KeyChar)
    End Sub

    Private Sub txtMobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = MainModule.IsPhoneNumber(e.KeyChar)
    End Sub

    Private Sub txtFax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = MainModule.IsPhoneNumber(e.KeyChar)
    End Sub


    ''' <summary>
    ''' Opens the change-password dialog modally for the current user and disposes it once it
    ''' closes.
    ''' </summary>
    Private Sub cmdChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePwd.Click
        Try
            Dim chgpwdfrm As New frmChangePassword(MainModule.strUserId)
            chgpwdfrm.ShowDialog()
            chgpwdfrm.Dispose()
        Catch ex As Exception
            ModMain.WriteLog(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After the user confirms, copies usersetting from the setting row with SR_NO 1 into this
    ''' user's row. Single quotes in the user id are doubled before it goes into the SQL text. End
    ''' then terminates the whole application, so nothing after the update runs. Errors go to the
    ''' server log.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            If DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("UL7"), CStr(ModMain.strDVTitleServer), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                'query to update setting table
                Dim sql As String = "update usermaster set usersetting =(select usersetting from setting where SR_NO=1) where userid='" & Replace(MainModule.strUserId, "'", "''") & "'"
                MainModule.objDB.cmdExecuteNonQuery(sql, Nothing, Nothing, Nothing, Nothing)
                End
            End If
        Catch ex As Exception
            ModMain.WriteLogServer(ex.ToString)
            If ModMain.show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


End Class
End Namespace
