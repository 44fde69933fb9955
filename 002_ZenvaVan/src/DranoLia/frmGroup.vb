' Creates, edits or shows for deletion a user group: its name, description, file rights,
' application rights and member users. On load the user checklist is filled from active users, and
' in modes 2 and 3 DisplayGroupData fills the controls from the stored group; mode 3 also disables
' the editing panels and the save button. Saving checks that the name is not blank and not already
' used, turns the checked lists into comma lists and a Y/N string, and passes them with the mode
' to the UPDATEGROUP stored procedure. After a successful save the caller can read grId, grName
' and grDesc, and the dialog result is OK.
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class frmGroup
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Mode 2 is edit and 3 is delete; any other value takes the new-group branch when saving. It
    ''' is also sent to the stored procedure as INTID.
    ''' </summary>
    Dim mintSaveMode As Integer
    Dim strgid As String
    ''' <summary>
    ''' These three are set only after a successful save, for the calling form to read.
    ''' </summary>
    Friend grId As String
    Friend grName As String
    Friend grDesc As String
    Dim dsGroup As DataSet
    Dim dsGroupRight As DataSet
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The mode and group id are stored before InitializeComponent, so they are ready when Load
    ''' runs. A new group can leave strgid empty.
    ''' </summary>
    Sub New(ByVal intSaveMode As Short, Optional ByVal strgid As String = "")
        MyBase.New()

        Me.mintSaveMode = intSaveMode
        Me.strgid = strgid

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub frmGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dsGroup = New DataSet
        dsGroupRight = New DataSet
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle & " - New Group"
            objDB.cmdDataset("select userid,username from usermaster where delflag='1' and userid <> 'UR0001' order by username", dsGroup, "USER")
            clbxUser.DataSource = dsGroup.Tables("User")
            ' The display and value members come from column captions, which default to the column
            ' names username and userid.
            clbxUser.DisplayMember = dsGroup.Tables(0).Columns(1).Caption
            clbxUser.ValueMember = dsGroup.Tables(0).Columns(0).Caption

            If mintSaveMode = 2 Then 'Edit
                Call DisplayGroupData()
            ElseIf mintSaveMode = 3 Then 'delete
                Call DisplayGroupData()
                GrpGroupDetail.Enabled = False
                grpRights.Enabled = False
                grpSecurity.Enabled = False
                cmdSave.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub DisplayGroupData()
        Dim dr As FbDataReader
        Try
            ' Each character of groupright matches, by position, an item in clbxFileRight, and "Y"
            ' checks it. For example, "YNY" checks items 0 and 2.
            dr = objDB.cmdExecuteReader("select groupname,groupdesc,groupright from groupmaster where groupid = '" & strgid & "'")
            If dr.Read() Then
                txtName.Text = dr("groupname")
                txtDesc.Text = dr("groupdesc")
                Dim chrSecurity() As Char = dr("groupright")
                For i As Integer = 0 To UBound(chrSecurity)
                    Dim c As Char = chrSecurity(i)
                    If c = "Y" Then
                        clbxFileRight.Items(i).CheckState = CheckState.Checked
                    End If
                Next
            End If
            dr.Close()
            ' Members are matched to list items by user name with FindString. A name not in the
            ' list gives -1 and is skipped, such as UR0001, which the load query leaves out.
            dr = objDB.cmdExecuteReader("select a.userID,username from usergroup  a, usermaster b where a.groupid = '" & strgid & "' and a.userid=b.userid and a.delflag='1'")
            Dim Index As Integer

            Do While (dr.Read())
                Index = clbxUser.FindString(dr("Username"))
                If Index >= 0 Then
                    clbxUser.SetItemChecked(Index, True)
                End If
            Loop

            dr.Close()
            ' Stored rights are 1-based, so 1 is subtracted to get the item index; right 3 checks
            ' item 2.
            dr = objDB.cmdExecuteReader("Select userright from userright where userid='" & strgid & "'")
            Do While (dr.Read())
                clbxAppRight.SetItemChecked(dr("userright") - 1, True)
            Loop
            dr.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            If dr IsNot Nothing Then dr.Close()
            ' The reader is closed and objDB's shared command is disposed whether or not reading
            ' failed.
            objDB.fbCmd.Dispose()
        End Try
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim i As Integer
        Dim strRight, strFileRight, strAppRight, key As String
        Dim lCollRight, lCollValue As ArrayList
        Try
            If Trim(txtName.Text) = "" Then
                XtraMessageBox.Show(Me, Message("A50"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If
            If mintSaveMode = 2 Then
                ' Group names are compared in upper case, and in edit mode the group's own id is
                ' excluded. A result of "-1" is taken to mean no other group has the name.
                If Not objDB.cmdExecuteScalar("select groupname from groupmaster where UPPER(groupname) ='" & Replace(Trim(txtName.Text.ToUpper), "'", "''") & "' and groupid<>'" & strgid & "'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("A51"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    Exit Sub
                End If
                key = strgid
            Else
                If Not objDB.cmdExecuteScalar("select groupname from groupmaster where UPPER(groupname) ='" & Replace(Trim(txtName.Text.ToUpper), "'", "''") & "'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("A51"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    Exit Sub
                End If
                ' A new group id comes from GetMaxNo, while in edit mode the existing id is kept.
                key = GetMaxNo("groupid", "GROUPMASTER", "GR", 4)
            End If
            For i = 0 To clbxUser.CheckedItems.Count - 1
                ' Each checked user is followed by a comma, so the list ends with a trailing
                ' comma.
                strRight &= clbxUser.CheckedItems(i) & ","
            Next
            For i = 0 To clbxFileRight.Items.Count - 1
                ' This builds one Y/N character per item, in the same order DisplayGroupData reads
                ' them back. For example, checked, unchecked, checked gives "YNY".
                strFileRight &= IIf(clbxFileRight.Items(i).CheckState <> 0, "Y", "N")
            Next
            For i = 0 To clbxAppRight.CheckedItems.Count - 1
                ' Indices are stored 1-based; checked items 0 and 2 give "1,3,".
                strAppRight &= clbxAppRight.CheckedIndices(i) + 1 & ","
            Next
            lCollRight = New ArrayList
            lCollValue = New ArrayList
            ' Parameter names and values are paired by position in the two lists, so each Add to
            ' one list must be matched in the other.
            lCollRight.Add("INTID")
            lCollValue.Add(mintSaveMode)
            lCollRight.Add("GID")
            lCollValue.Add(key)
            lCollRight.Add("GNAME")
            lCollValue.Add(txtName.Text.Trim())
            lCollRight.Add("GDESC")
            lCollValue.Add(txtDesc.Text.Trim())
            lCollRight.Add("UID")
            lCollValue.Add(strRight)
            lCollRight.Add("GRIGHT")
            lCollValue.Add(strFileRight)
            lCollRight.Add("APPRIGHT")
            lCollValue.Add(strAppRight)
            objDB.storeProcedureNonQuery("UPDATEGROUP", lCollRight, lCollValue)
            grId = key
            grName = txtName.Text.Trim
            grDesc = txtDesc.Text.Trim()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        Finally
            lCollRight = Nothing
            lCollValue = Nothing
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' The form closes without setting grId, grName or grDesc.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
End Namespace
