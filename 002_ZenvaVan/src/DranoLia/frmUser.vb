Namespace DranoLia
''' <summary>
''' Dialog that creates or edits one user record. The caller picks the mode through the constructor
''' and checks DialogResult. When it is OK, the caller reads the urId, urUser, urName and urDesc
''' fields.
''' </summary>
Public Class frmUser
    ' **********************************************************************************
    ' Form                :  frmUser
    ' Description         :  This form is used to add/edit user information. 
    ' ***********************************************************************************
#Region "Declarations"
    '--Private Variables--
    Private intSaveMode As Integer
    ''' <summary>
    ''' Userid of the record being edited. DispalyUserData, the duplicate-name check in edit mode
    ''' and the change-password form all use it as their key. New users leave it at its empty
    ''' default, because cmdSave_Click generates a new id for them.
    ''' </summary>
    Private struid As String
    '--Public Variables--
    Friend urId As String
    ''' <summary>
    ''' urId, urUser, urName and urDesc are filled only after the UPDATEUSER call succeeds in
    ''' cmdSave_Click. A caller therefore sees them set only when DialogResult is OK.
    ''' </summary>
    Friend urUser As String
    Friend urName As String
    Friend urDesc As String
    Private k As Short
#End Region

    ''' <summary>
    ''' Leaves intSaveMode at 0, which matches no Case in frmUser_Load. The form then keeps the New
    ''' User title with no group pre-checked, and cmdSave_Click takes its new-user branch.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'Required by Windows Form Designer
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' The mode must be set before Load runs. Load handles 1 (new), 2 (edit), 3 (edit with groups
    ''' and rights locked) and 4 (view only).
    ''' </summary>
    Public Sub New(ByVal intSaveMode As Short, Optional ByVal struid As String = "")
        MyBase.New()
        Me.intSaveMode = intSaveMode
        Me.struid = struid

        'Required by Windows Form Designer
        InitializeComponent()

    End Sub

#Region "Form Event Procedures"

#Region "FormLoad"
    ' **********************************************************************************
    ' Procedure Name    : frmUser_Load
    ' Parameter(s)      :   ByVal sender As System.Object, ByVal e As System.EventArgs
    ' Return Value(s)   : None
    ' Precondition      : None
    ' Description       : This procedure is called when the form is loaded. 
    '                     It is used to load the groups in the list and to set up
    '                     the form for the selected mode
    ' ***********************************************************************************
    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The group list is bound first. Both the GR02 tick and DispalyUserData match against its
        ' item values, so they need the items to exist.
        Try
            ' Load Icon
            LoadApplicationIcon(Me)
            Dim dsGroup As DataSet
            Me.Text = strDVTitle & " - New User"
            dsGroup = New DataSet
            ' groupname (column 1) is shown and groupid (column 0) is the value. Codes such as
            ' GR02 and the ids read from usergroup are compared against that value.
            objDB.cmdDataset("Select groupid,groupname from groupmaster order by groupid", dsGroup, "Groupmaster")
            clbxGroup.DataSource = dsGroup.Tables(0)
            clbxGroup.DisplayMember = dsGroup.Tables(0).Columns.Item(1).Caption
            clbxGroup.ValueMember = dsGroup.Tables(0).Columns.Item(0).Caption
            dsGroup = New DataSet
            ' Clears the selection after binding. clbxGroup_ItemChecking decides what to block by
            ' the list's SelectedValue.
            clbxGroup.SelectedIndex = -1
            Select Case intSaveMode
                ' New user: the item whose value is GR02 starts checked.
                Case 1
                    For k = 0 To clbxGroup.ItemCount
                        If clbxGroup.GetItemValue(k) = "GR02" Then
                            clbxGroup.SetItemChecked(k, True)
                            Exit For
                        End If
                    Next
                ' Edit: the password entry fields are hidden and replaced by the change-password
                ' button. The user name stays editable only when the logged-in strUserId is
                ' UR0001.
                Case 2
                    Me.Text = strDVTitle & " - Edit User"
                    lblPwd.Visible = False
                    lblConPwd.Visible = False
                    txtPwd.Visible = False
                    txtConPwd.Visible = False
                    cmdChangePwd.Visible = True
                    If strUserId = "UR0001" Then
                        Me.txtUser.Enabled = True
                    Else
                        Me.txtUser.Enabled = False
                    End If
                    ' Closes the 26-pixel gap left by the hidden password row. Example: with
                    ' grpLogin.Top 10 and Height 100, the height becomes 74 and grpContact moves
                    ' to 10 + 74 + 7 = 91. The form, panel and both buttons also rise by 26.
                    grpLogin.Height = grpLogin.Height - 26
                    lblUser.Left = lblUser.Left - 28
                    txtUser.Left = txtUser.Left - 28
                    txtUser.Width = txtUser.Width + 28
                    grpContact.Location = New Point(grpLogin.Location.X, grpLogin.Top + grpLogin.Height + 7)
                    grpGroup.Height = grpLogin.Height + grpUser.Height + 7
                    grpRights.Top = grpContact.Top
                    Me.Height = Me.Height - 26
                    pnlMain.Height = pnlMain.Height - 26
                    cmdSave.Top = cmdSave.Top - 26
                    cmdCancel.Top = cmdCancel.Top - 26
                    ' Fills the hidden password fields with the decrypted stored value, so the
                    ' password checks in cmdSave_Click pass without retyping.
                    DispalyUserData()
                    ' After the stored groups are restored, GR02 is ticked as well.
                    For k = 0 To clbxGroup.ItemCount
                        If clbxGroup.GetItemValue(k) = "GR02" Then
                            clbxGroup.SetItemChecked(k, True)
                            Exit For
                        End If
                    Next
                ' Same layout as mode 2, but the group and rights boxes are disabled and GR02 is
                ' not force-ticked. cmdSave_Click saves this mode as 2.
                Case 3
                    Me.Text = strDVTitle & " - Edit User"
                    lblPwd.Visible = False
                    lblConPwd.Visible = False
                    txtPwd.Visible = False
                    txtConPwd.Visible = False
                    cmdChangePwd.Visible = True
                    If strUserId = "UR0001" Then
                        Me.txtUser.Enabled = True
                    Else
                        Me.txtUser.Enabled = False
                    End If
                    grpLogin.Height = grpLogin.Height - 26
                    lblUser.Left = lblUser.Left - 28
                    txtUser.Left = txtUser.Left - 28
                    txtUser.Width = txtUser.Width + 28
                    grpContact.Location = New Point(grpLogin.Location.X, grpLogin.Top + grpLogin.Height + 7)
                    grpGroup.Height = grpLogin.Height + grpUser.Height + 7
                    grpRights.Top = grpContact.Top
                    Me.Height = Me.Height - 26
                    pnlMain.Height = pnlMain.Height - 26
                    cmdSave.Top = cmdSave.Top - 26
                    cmdCancel.Top = cmdCancel.Top - 26
                    lblPwd.Visible = False
                    lblConPwd.Visible = False
                    txtPwd.Visible = False
                    txtConPwd.Visible = False
                    cmdChangePwd.Visible = True
                    grpGroup.Enabled = False
                    grpRights.Enabled = False
                    DispalyUserData()
                ' View only: every input group and Save are disabled. The change-password button
                ' is shown but disabled.
                Case 4
                    Me.Text = strDVTitle & " - Edit User"
                    lblPwd.Visible = False
                    lblConPwd.Visible = False
                    txtPwd.Visible = False
                    txtConPwd.Visible = False
                    cmdChangePwd.Visible = True
                    cmdChangePwd.Enabled = False
                    If strUserId = "UR0001" Then
                        Me.txtUser.Enabled = True
                    Else
                        Me.txtUser.Enabled = False
                    End If
                    grpLogin.Height = grpLogin.Height - 26
                    lblUser.Left = lblUser.Left - 28
                    txtUser.Left = txtUser.Left - 28
                    txtUser.Width = txtUser.Width + 28
                    grpContact.Location = New Point(grpLogin.Location.X, grpLogin.Top + grpLogin.Height + 7)
                    grpGroup.Height = grpLogin.Height + grpUser.Height + 7
                    grpRights.Top = grpContact.Top
                    Me.Height = Me.Height - 26
                    pnlMain.Height = pnlMain.Height - 26
                    cmdSave.Top = cmdSave.Top - 26
                    cmdCancel.Top = cmdCancel.Top - 26
                    grpGroup.Enabled = False
                    grpRights.Enabled = False
                    grpLogin.Enabled = False
                    grpUser.Enabled = False
                    grpContact.Enabled = False

                    cmdSave.Enabled = False
                    DispalyUserData()
            End Select
        Catch ex As Exception
            ' Errors are always logged; the full text is shown only when Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#End Region

#Region "Command Button Click Events"

    ' **********************************************************************************
    ' Procedure Name    : cmdSave_Click
    ' Parameter(s)      :   ByVal sender As System.Object, ByVal e As System.EventArgs
    ' Return Value(s)   : None
    ' Precondition      : None
    ' Called By         : This procedure is called when command button 'Save' is clicked
    ' Description       : This procedure is called when command button 'Save' is clicked.
    '                     It is used to save the data in database
    ' ***********************************************************************************
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' strTemp and strGroup start as Nothing. VB's & treats Nothing as an empty string, so the
        ' loops below can append to them directly.
        Dim strGroup As String, strTemp As String
        Dim i As Short, strPwd As String
        Dim fldList As ArrayList
        Dim valList As ArrayList
        Try
            ' Each check shows its message, moves focus and leaves the procedure, so later checks
            ' run only when earlier ones pass.
            If Trim(txtUser.Text) = "" Then
                XtraMessageBox.Show(Me, Message("A52"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtUser.Focus()
                Exit Sub
            End If
            ' In edit modes the hidden field holds the decrypted stored password or the
            ' change-password result, so this check still passes.
            If Trim(txtPwd.Text) = "" Then
                XtraMessageBox.Show(Message("A54"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPwd.Focus()
                Exit Sub
            End If
            ' Trimmed values are compared. On a mismatch only the confirmation field is cleared.
            If Trim(txtPwd.Text) <> Trim(txtConPwd.Text) Then
                XtraMessageBox.Show(Message("A55"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtConPwd.Text = ""
                txtConPwd.Focus()
                Exit Sub
            End If
            ' At least one group must be checked.
            If clbxGroup.CheckedItems.Count = 0 Then
                XtraMessageBox.Show(Me, Message("A57"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtUser.Focus()
                Exit Sub
            End If
            Dim Id As String
            ' Edit keeps the existing id. Mode 3 is turned into 2, so INTID is 2 for both edit
            ' modes. The duplicate check skips this user's own row. Any scalar result other than
            ' "-1" counts as another active (delflag '1') user with the same name, compared in
            ' upper case.
            If (intSaveMode = 2) Or (intSaveMode = 3) Then
                Id = struid
                intSaveMode = 2
                ' Single quotes in the name and id are doubled before being placed inside the SQL
                ' literal.
                If Not objDB.cmdExecuteScalar("select username from usermaster where upper(username)='" & Replace(Trim(txtUser.Text).ToUpper, "'", "''") & "' and delflag='1' and userid <>'" & Replace(Id, "'", "''") & "'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("A53"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtUser.Focus()
                    Exit Sub
                End If
            Else
                ' Every other mode, including 0, is a new user. The name is checked against all
                ' active users, then a new id comes from GetMaxNo with the UR prefix.
                If Not objDB.cmdExecuteScalar("select username from usermaster where upper(username)='" & Replace(Trim(txtUser.Text).ToUpper, "'", "''") & "' and delflag='1'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("A53"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtUser.Focus()
                    Exit Sub
                End If
                Id = GetMaxNo("userid", "usermaster", "UR", 6)
            End If
            ' DispalyUserData calls Decrypt with the same arguments. The two argument sets must
            ' stay identical, or stored passwords will not read back.
            strPwd = Encrypt(Trim(txtPwd.Text), "<PASSPHRASE>", "<SALT>", "MD5", 9, "<INIT_VECTOR>", 192)
            ' Joins the checked group items with a comma after each one, for example "A,B,".
            For i = 0 To clbxGroup.CheckedItems.Count - 1
                strTemp = strTemp & clbxGroup.CheckedItems(i) & ","
            Next
            ' Stores 1-based list positions: checked indices 0 and 2 give "1,3,". DispalyUserData
            ' subtracts 1 to restore them, so the rights list order must match the stored numbers.
            For i = 0 To clbxAppRight.CheckedItems.Count - 1
                strGroup = strGroup & clbxAppRight.CheckedIndices(i) + 1 & ","
            Next
            ' The two lists are parallel: the field name at position n pairs with the value at
            ' position n. Each Add pair must stay together and in order.
            fldList = New ArrayList
            valList = New ArrayList
            fldList.Add("INTID")
            valList.Add(intSaveMode)
            fldList.Add("UID")
            valList.Add(Id)
            fldList.Add("UNAME")
            valList.Add(Trim(txtUser.Text))
            fldList.Add("UFULLNAME")
            valList.Add(Trim(txtName.Text))
            fldList.Add("UDESC")
            valList.Add(Trim(txtDesc.Text))
            fldList.Add("UPASS")
            valList.Add(Trim(strPwd))
            fldList.Add("UDESG")
            valList.Add(Trim(txtDesig.Text))
            fldList.Add("UDEPT")
            valList.Add(Trim(txtDept.Text))
            fldList.Add("UPHONE")
            valList.Add(Trim(txtPhone.Text))
            fldList.Add("UFAX")
            valList.Add(Trim(txtFax.Text))
            fldList.Add("UEMAIL")
            valList.Add(Trim(txtEmail.Text))
            fldList.Add("UMOBILE")
            valList.Add(Trim(txtMobile.Text))
            fldList.Add("GID")
            valList.Add(strTemp)
            fldList.Add("APPRIGHT")
            valList.Add(strGroup)
            ' One stored procedure serves both insert and update, told apart by the INTID value.
            objDB.storeProcedureNonQuery("UPDATEUSER", fldList, valList)
            urId = Id
            urUser = Trim(txtUser.Text)
            urName = Trim(txtName.Text)
            urDesc = Trim(txtDesc.Text)
            ' Setting OK before closing tells the caller that the ur fields are valid.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Runs after success or failure, dropping both lists.
            fldList = Nothing
            valList = Nothing
        End Try
    End Sub
    ' **********************************************************************************
    ' Procedure Name    : cmdCancel_Click
    ' Parameter(s)      :   ByVal sender As System.Object, ByVal e As System.EventArgs
    ' Return Value(s)   : None
    ' Precondition      : None
    ' Called By         : This procedure is called when command button 'Cancel' is clicked
    ' Description       : This procedure is called when command button 'Cancel' is clicked.
    '                     It is used to come out of the form.
    ' ***********************************************************************************
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing a modal form without setting DialogResult gives the caller Cancel, so the ur
        ' fields should not be read.
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Other Procedures"

#Region "To display old user information"

    ' **********************************************************************************
    ' Subroutine Name    : DispalyUserData
    ' Parameter(s)      : None
    ' Return Value(s)   : None
    ' Precondition      : None
    ' Called By         : This subroutine is called from  frmUser_Load
    ' Description       : This procedure loads all the user information.
    ' ***********************************************************************************
    Private Sub DispalyUserData()
        ' One reader variable is reused for three queries. Each reader is closed before the next
        ' query opens.
        Dim objData As FirebirdSql.Data.FirebirdClient.FbDataReader
        Dim i As Integer
        Try
            ' If no active row matches struid, the fields keep whatever they held before.
            objData = objDB.cmdExecuteReader("select userid,username,fullname,userdesc,passward,designation,department,pincode,phone,fax,email,mobile,passward from usermaster where userid= '" & Replace(struid, "'", "''") & "' and delflag='1'")
            Do While objData.Read
                ' Appending "" turns a DBNull column into an empty string instead of failing the
                ' assignment.
                txtName.Text = objData.Item("fullname") & ""
                txtUser.Text = objData.Item("username") & ""
                txtDesc.Text = objData.Item("userdesc") & ""
                txtDesig.Text = objData.Item("designation") & ""
                txtDept.Text = objData.Item("department") & ""
                ' The decrypted password goes into both fields, so the hidden match check in
                ' cmdSave_Click passes unchanged.
                txtPwd.Text = Decrypt(Trim(objData.Item("passward")), "<PASSPHRASE>", "<SALT>", "MD5", 9, "<INIT_VECTOR>", 192)
                txtConPwd.Text = Decrypt(Trim(objData.Item("passward")), "<PASSPHRASE>", "<SALT>", "MD5", 9, "<INIT_VECTOR>", 192)
                txtPhone.Text = objData.Item("phone") & ""
                txtFax.Text = objData.Item("fax") & ""
                txtEmail.Text = objData.Item("email") & ""
                txtMobile.Text = objData.Item("mobile") & ""
            Loop
            objData.Close()

            ' Each stored groupid is compared with every list value and ticks the items that
            ' match. Items already checked stay checked.
            objData = objDB.cmdExecuteReader("select groupid from usergroup where userid = '" & Replace(struid, "'", "''") & "'")
            Do While objData.Read
                For i = 0 To clbxGroup.ItemCount - 1
                    If objData.Item("groupid") = clbxGroup.GetItemValue(i) Then
                        clbxGroup.SetItemChecked(i, True)
                    End If
                Next
            Loop
            objData.Close()

            ' Stored rights are 1-based, so 1 is subtracted to get the list index: right 3 ticks
            ' index 2.
            objData = objDB.cmdExecuteReader("select userright from userright where userid = '" & Replace(struid, "'", "''") & "' ")
            Do While objData.Read
                clbxAppRight.SetItemChecked(objData.Item("userright") - 1, True)
            Loop
            objData.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Closes the reader if an exception left it open. Also disposes the fbCmd command held
            ' on objDB.
            If objData IsNot Nothing AndAlso Not objData.IsClosed Then objData.Close()
            objDB.fbCmd.Dispose()
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Opens the change-password form for struid. On OK the new password is copied into both hidden
    ''' fields. It is stored, encrypted, only when Save is clicked.
    ''' </summary>
    Private Sub cmdChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePwd.Click
        Dim frmcp As New frmChangePassword(struid)
        Try
            frmcp.ShowDialog()
            If frmcp.DialogResult = Windows.Forms.DialogResult.OK Then
                txtPwd.Text = frmcp.StrUrPWD
                txtConPwd.Text = txtPwd.Text
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Forms shown with ShowDialog are not disposed when closed, so it is disposed here.
            frmcp.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Setting Handled to True suppresses the key, so any character for which IsPhoneNumber returns
    ''' True is not entered. The mobile and fax boxes use the same rule.
    ''' </summary>
    Private Sub txtPhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPhone.KeyPress
        e.Handled = IsPhoneNumber(e.KeyChar)
    End Sub

    Private Sub txtMobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMobile.KeyPress
        e.Handled = IsPhoneNumber(e.KeyChar)
    End Sub

    Private Sub txtFax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFax.KeyPress
        e.Handled = IsPhoneNumber(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Check changes are vetoed based on the list's SelectedValue. GR02 is always blocked, and GR01
    ''' is also blocked when the logged-in strUserId is UR0001.
    ''' </summary>
    Private Sub clbxGroup_ItemChecking(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clbxGroup.ItemChecking
        Try
            If strUserId = "UR0001" Then
                If CType(sender, DevExpress.XtraEditors.CheckedListBoxControl).SelectedValue = "GR01" Then
                    e.Cancel = True
                End If
            End If

            If CType(sender, DevExpress.XtraEditors.CheckedListBoxControl).SelectedValue = "GR02" Then
                e.Cancel = True
            End If

        Catch ex As Exception
            ' Logged like the other handlers, but shown through MessageBox rather than MsgBox when
            ' Show_Error is set.
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
End Namespace
