' Lets the current user choose task members by moving user names between two list boxes and then
' saving the chosen set. On load, two stored procedures fill one shared dataset: the users tied to
' the current user, and that user's current members. The user list then shows only names that are
' not already members. The add and remove buttons, including the all-variants, only move names
' between lbUsers and lbMembers. OK maps each member name back to its id through the parallel
' username and userid lists and sends one comma-separated id string to the save procedure. Every
' handler logs its exceptions and shows them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Data.SqlClient
Imports GalbeRio.ModMain
Namespace ZenvaVan
Public Class frmTaskMember
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Holds the "All Users" and "Member Users" tables filled at load, and the check handler reads
    ''' rows of "All Users" by position.
    ''' </summary>
    Dim dsetTaskMember As New DataSet
    Dim sqldaTaskMember As New SqlDataAdapter
    Dim sqlcomTaskMember As New SqlCommand
    Dim strQuery As String
    ''' <summary>
    ''' Keyed by the user id as a string, so the check handler can add and remove an id by that key.
    ''' </summary>
    Dim MemberId As New Collection
    Dim MemberName As New ArrayList
    ''' <summary>
    ''' Parallel to username: the id at position n belongs to the name at position n, and OK relies
    ''' on this to turn names back into ids.
    ''' </summary>
    Dim userid As New ArrayList
    Dim username As New ArrayList
    Dim i As Int16

    Private Sub frmTaskMember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & "Task Member"
            Dim User As New ArrayList
            Dim uservalue As New ArrayList
            Dim itam As Object
            User.Add("ownerid")
            uservalue.Add(strUserId)
            ' Parameter names and values are matched by position in the two lists.
            objDB.storeProcedureDataset("GETALLUSERS", dsetTaskMember, User, uservalue, "All Users", Nothing)

            User = New ArrayList
            uservalue = New ArrayList
            User.Add("userid")
            uservalue.Add(strUserId)
            objDB.storeProcedureDataset("GETTASKMEMBER", dsetTaskMember, User, uservalue, "Member Users", Nothing)
            For i = 0 To dsetTaskMember.Tables("All Users").Rows.Count - 1
                userid.Add(dsetTaskMember.Tables("All Users").Rows(i).Item("userid"))
                username.Add(dsetTaskMember.Tables("All Users").Rows(i).Item("username"))
            Next
            For i = 0 To dsetTaskMember.Tables("Member Users").Rows.Count - 1
                MemberName.Add(dsetTaskMember.Tables("Member Users").Rows(i).Item("membername"))
            Next

            ' Names that are already members are left out of lbUsers, so each name starts in only
            ' one of the two lists.
            For Each itam In username
                If MemberName.Contains(itam) = False Then
                    lbUsers.Items.Add(itam)
                End If
            Next
            For Each itam1 As Object In MemberName
                lbMembers.Items.Add(itam1)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim objMemeberName As Object
            Dim member As String
            ' The last item gets no trailing comma; for example, members Ann and Bob with ids 5
            ' and 9 give "5,9".
            For Each objMemeberName In lbMembers.Items
                If objMemeberName <> lbMembers.Items(lbMembers.Items.Count - 1) Then
                    member &= userid(username.IndexOf(objMemeberName)) & ","
                Else
                    member &= userid(username.IndexOf(objMemeberName))
                End If
            Next
            Dim User As New ArrayList
            Dim uservalue As New ArrayList
            User.Add("userid")
            User.Add("memberid")
            uservalue.Add(strUserId)
            ' With no members the string stays Nothing, so a database null is sent as the memberid
            ' value.
            If member <> Nothing Then
                uservalue.Add(member)
            Else
                uservalue.Add(DBNull.Value)
            End If

            ' The member list is saved only here; closing through Cancel leaves the stored members
            ' as they were.
            objDB.storeProcedureNonQuery("addtaskmember", User, uservalue)
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub clbUsers_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbUsers.ItemCheck
        Try
            If e.State = CheckState.Checked Then
                ' e.Index is used directly as a row index, so the checked list's item order must
                ' match the row order of "All Users".
                lbMembers.Items.Add(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                MemberId.Add(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERID"), CStr(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERID")))
            Else
                lbMembers.Items.Remove(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                ' Removal uses the same string key that the add branch stored.
                MemberId.Remove(CStr(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERID")))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim i As Int16
            ' The selected indices are copied first because removing items changes the selection
            ' while it is being read.
            Dim idx(lbUsers.SelectedIndices.Count) As Int16
            For i = 0 To lbUsers.SelectedIndices.Count - 1
                idx(i) = lbUsers.SelectedIndices(i)
            Next
            For i = 0 To lbUsers.SelectedIndices.Count - 1
                lbMembers.Items.Add(lbUsers.Items(idx(i)))

            Next
            ' Items are removed from the last copied index back to the first, so lower indices
            ' still point at the same items; with indices 1 and 3 selected, item 3 goes first and
            ' item 1 stays in place.
            For i = lbUsers.SelectedIndices.Count - 1 To 0 Step -1
                lbUsers.Items.Remove(lbUsers.Items(idx(i)))
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            Dim i As Int16
            ' Mirrors cmdAdd_Click in the other direction, using the same copy-then-reverse-remove
            ' order.
            Dim idx(lbMembers.SelectedIndices.Count) As Int16
            For i = 0 To lbMembers.SelectedIndices.Count - 1
                idx(i) = lbMembers.SelectedIndices(i)
            Next
            For i = 0 To lbMembers.SelectedIndices.Count - 1
                lbUsers.Items.Add(lbMembers.Items(idx(i)))

            Next
            For i = lbMembers.SelectedIndices.Count - 1 To 0 Step -1
                lbMembers.Items.Remove(lbMembers.Items(idx(i)))
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            Dim itam As Object
            For Each itam In lbMembers.Items
                lbUsers.Items.Add(itam)
            Next
            ' The list is cleared only after the loop, because changing a collection while For
            ' Each walks it breaks the enumeration.
            lbMembers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            Dim itam As Object
            For Each itam In lbUsers.Items
                lbMembers.Items.Add(itam)
            Next
            ' As in cmdRemoveAll_Click, the source list is cleared after copying rather than
            ' during the loop.
            lbUsers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

End Class
End Namespace
