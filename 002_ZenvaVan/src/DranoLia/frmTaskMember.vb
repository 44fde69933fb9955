' Lets the current user choose which users are task members. On load, two stored procedures are
' called with strUserId: GETALLUSERS (as ownerid) fills "All Users" and GETTASKMEMBER (as userid)
' fills "Member Users". The names are then split between the available list lbUsers and the chosen
' list lbMembers, and the move buttons shift names between the two. OK turns each member name back
' into a user id through the parallel username and userid lists, joins the ids with commas and
' saves them through addtaskmember, while Cancel closes without saving.
Imports FirebirdSql.Data.FirebirdClient

Namespace DranoLia
Public Class frmTaskMember
    ''' <summary>
    ''' Holds both result tables. They are filled in Load and read again by row index in
    ''' clbUsers_ItemCheck.
    ''' </summary>
    Dim dsetTaskMember As New DataSet
    Dim fbdaTaskMember As New FbDataAdapter
    Dim fbcomTaskMember As New FbCommand
    Dim strQuery As String
    ''' <summary>
    ''' Keyed by the user id as a string, so checking the same user twice makes Add throw, and the
    ''' handler logs it; unchecking removes by that same key.
    ''' </summary>
    Dim MemberId As New Collection
    ''' <summary>
    ''' userid and username are filled from the same rows in one loop, so index n in one matches
    ''' index n in the other; cmdOK_Click relies on this to turn a name back into an id.
    ''' </summary>
    Dim MemberName As New ArrayList, userid As New ArrayList, username As New ArrayList
    Dim i As Int16

    Private Sub frmTaskMember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim() + " - Task Member"

            Dim loAllSearch As New ArrayList
            Dim lsAllSearchParameters As New ArrayList
            Dim loMemberSearch As New ArrayList
            Dim lsMemberSearchParameters As New ArrayList

            loAllSearch.Add("ownerid") : lsAllSearchParameters.Add(strUserId)
            objDB.storeProcedureDataset("GETALLUSERS", dsetTaskMember, loAllSearch, lsAllSearchParameters, "All Users")

            loMemberSearch.Add("userid") : lsMemberSearchParameters.Add(strUserId)
            objDB.storeProcedureDataset("GETTASKMEMBER", dsetTaskMember, loMemberSearch, lsMemberSearchParameters, "Member Users")

            For i = 0 To dsetTaskMember.Tables("All Users").Rows.Count - 1
                userid.Add(dsetTaskMember.Tables("All Users").Rows(i).Item("userid"))
                username.Add(dsetTaskMember.Tables("All Users").Rows(i).Item("username"))
            Next
            For i = 0 To dsetTaskMember.Tables("Member Users").Rows.Count - 1
                MemberName.Add(dsetTaskMember.Tables("Member Users").Rows(i).Item("membername"))
            Next

            ' A name that already appears in Member Users is left out of lbUsers, so each name
            ' starts in only one of the two lists.
            For Each strUName In username
                If Not MemberName.Contains(strUName) Then
                    lbUsers.Items.Add(strUName)
                End If
            Next
            For Each strMName In MemberName
                lbMembers.Items.Add(strMName)
            Next

        Catch ex As Exception
            ' Every handler logs the full exception and shows it in a message box only when
            ' Show_Error is set; the form stays as it was.
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            Dim idxStr As String

            ' For members A and B with ids 5 and 9, A appends "5," and B, equal to the last item,
            ' appends "9", giving "5,9".
            For Each itm In lbMembers.Items
                If itm <> lbMembers.Items(lbMembers.Items.Count - 1) Then
                    idxStr &= userid(username.IndexOf(itm)) & ","
                Else
                    idxStr &= userid(username.IndexOf(itm))
                End If
            Next

            Dim loStoreProcedureParam1 As New ArrayList
            Dim loStoreProcedureParam2 As New ArrayList
            loStoreProcedureParam1.Add("userid") : loStoreProcedureParam1.Add("memberid")
            loStoreProcedureParam2.Add(strUserId)

            ' With no members the string is still Nothing, so DBNull is sent as memberid.
            If idxStr <> Nothing Then
                loStoreProcedureParam2.Add(idxStr)
            Else
                loStoreProcedureParam2.Add(DBNull.Value)
            End If

            objDB.storeProcedureNonQuery("addtaskmember", loStoreProcedureParam1, loStoreProcedureParam2)
            ' The form closes only after the save returns; if the save throws, the catch keeps the
            ' form open.
            Me.Close()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub clbUsers_ItemCheck(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbUsers.ItemCheck
        Try
            If e.State = CheckState.Checked Then
                ' e.Index is used directly as a row index into All Users, so the items in clbUsers
                ' must be in the same order as those rows.
                lbMembers.Items.Add(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                MemberId.Add(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERID"), CStr(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERID")))
            Else
                lbMembers.Items.Remove(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERNAME"))
                MemberId.Remove(CStr(dsetTaskMember.Tables("All Users").Rows(e.Index).Item("USERID")))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing here skips addtaskmember, so any moves made since Load are discarded.
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim idx As Int16
            Dim lsIndex(lbUsers.SelectedIndices.Count) As Int16

            ' The selected indices are copied first because adding and removing items changes what
            ' SelectedIndices reports.
            For idx = 0 To lbUsers.SelectedIndices.Count - 1
                lsIndex(idx) = lbUsers.SelectedIndices(idx)
            Next
            For idx = 0 To lbUsers.SelectedIndices.Count - 1
                lbMembers.Items.Add(lbUsers.Items(lsIndex(idx)))
            Next
            ' Removal runs backwards so that taking out a later item does not shift the earlier
            ' indices; with [A,B,C,D] and B and D selected, D goes first, then B, leaving [A,C].
            For idx = lbUsers.SelectedIndices.Count - 1 To 0 Step -1
                lbUsers.Items.Remove(lbUsers.Items(lsIndex(idx)))
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Try
            Dim idx As Int16
            Dim lsIndex(lbMembers.SelectedIndices.Count) As Int16

            ' Uses the same copy, add, then remove-backwards steps as cmdAdd_Click, moving names
            ' from lbMembers back to lbUsers.
            For idx = 0 To lbMembers.SelectedIndices.Count - 1
                lsIndex(idx) = lbMembers.SelectedIndices(idx)
            Next
            For idx = 0 To lbMembers.SelectedIndices.Count - 1
                lbUsers.Items.Add(lbMembers.Items(lsIndex(idx)))
            Next
            For idx = lbMembers.SelectedIndices.Count - 1 To 0 Step -1
                lbMembers.Items.Remove(lbMembers.Items(lsIndex(idx)))
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveAll.Click
        Try
            ' The list is cleared after the loop rather than changed inside it, since changing a
            ' collection during For Each throws.
            For Each itm In lbMembers.Items
                lbUsers.Items.Add(itm)
            Next
            lbMembers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddAll.Click
        Try
            ' Like cmdRemoveAll_Click, this copies every name first and clears the source list
            ' afterwards.
            For Each itm In lbUsers.Items
                lbMembers.Items.Add(itm)
            Next
            lbUsers.Items.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
End Namespace
